Imports System.IO

Public Class FtpTests
    <Fact>
    Public Sub SendFTPExportsAndSendsTheUploadFolder()
        Using oEnv As New Env("FTPLoginID", "menu", "FTPLoginPWD", "pw", "FTPUpDir", "www")
            Dim sServer As String = Path.Combine(oEnv.Folder, "server")
            ' The host from the local FTP server is stored in the ini before the form is created.
            putIni(Path.Combine(oEnv.Folder, "APItemImg.ini"), "PARAM", "FTPHost", oEnv.StartFtp(sServer))
            ' The upload directory www must already exist under the server root.
            Directory.CreateDirectory(Path.Combine(sServer, "www"))
            Dim sUpload As String = Path.Combine(oEnv.AppDir, "Upload")
            Env.SaveJpeg(Path.Combine(sUpload, "001_00001.jpg"), 30, 20)
            File.WriteAllText(Path.Combine(sUpload, "MenuType.php.BAK"), "old")
            Dim f = oEnv.Form()
            Env.Click(f.cmdSendFTP)
            ' Seven files are sent: the six exported .php files and the photo. MenuType.php.BAK
            ' stays behind.
            Assert.Equal("已上傳檔案數:7", f.lblMsg.Text)
            Dim oSent As String() = Directory.GetFiles(Path.Combine(sServer, "www")).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s).ToArray()
            Assert.Equal({"001_00001.jpg", "ID_USER.php", "MenuItem.php", "MenuNote.php", "MenuType.php", "TblInfo.php", "xxCode.php"}, oSent)
            For Each sName As String In oSent
                ' Each sent file must match its local copy byte for byte.
                Assert.Equal(File.ReadAllBytes(Path.Combine(sUpload, sName)), File.ReadAllBytes(Path.Combine(sServer, "www", sName)))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SendImgSendsPhotosAlsoToTheAvmMachineWhenTicked()
        Using oEnv As New Env("FTPLoginID", "menu", "FTPLoginPWD", "pw")
            Dim sIni As String = Path.Combine(oEnv.Folder, "APItemImg.ini")
            putIni(sIni, "PARAM", "FTPHost", oEnv.StartFtp(Path.Combine(oEnv.Folder, "web")))
            ' A second FTP server stands in for the AVM machine through AVMIP. With that set, the
            ' checkbox starts ticked.
            putIni(sIni, "PARAM", "AVMIP", oEnv.StartFtp(Path.Combine(oEnv.Folder, "avm")))
            Dim sJpg As String = Path.Combine(oEnv.AppDir, "ItemJPG")
            Env.SaveJpeg(Path.Combine(sJpg, "001_00001.jpg"), 30, 20)
            Env.SaveJpeg(Path.Combine(sJpg, "001_00002.jpg"), 40, 20)
            Dim f = oEnv.Form()
            Assert.True(f.chkSendToAVM.Checked)
            Env.Click(f.cmdSendImg)
            ' Four photos are sent: two photos to each of the two servers.
            Assert.Equal("已上傳圖檔數:4", f.lblMsg.Text)
            For Each sServer As String In {"web", "avm"}
                Assert.Equal(File.ReadAllBytes(Path.Combine(sJpg, "001_00002.jpg")), File.ReadAllBytes(Path.Combine(oEnv.Folder, sServer, "001_00002.jpg")))
            Next
            ' With the host cleared and AVM unticked, nothing is sent and the user is asked to set
            ' a host.
            f.txtFTPHost.Text = ""
            f.chkSendToAVM.Checked = False
            Env.Click(f.cmdSendImg)
            Assert.Equal({"請先設定FTP主機"}, oEnv.Messages.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordReportsTheServersRefusal()
        Using oEnv As New Env("FTPLoginID", "menu", "FTPLoginPWD", "wrong")
            Dim sHost As String = oEnv.StartFtp(Path.Combine(oEnv.Folder, "web"))
            putIni(Path.Combine(oEnv.Folder, "APItemImg.ini"), "PARAM", "FTPHost", sHost)
            Env.SaveJpeg(Path.Combine(oEnv.AppDir, "ItemJPG", "001_00001.jpg"), 30, 20)
            Dim f = oEnv.Form()
            Env.Click(f.cmdSendImg)
            Assert.Single(oEnv.Messages)
            ' The single message gives the prefix, the host, and the server's 530 reply, and no
            ' file arrives on the server.
            Assert.StartsWith("FTP傳送失敗:" & sHost & ": 530", oEnv.Messages(0))
            Assert.Empty(Directory.GetFiles(Path.Combine(oEnv.Folder, "web")))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateReplacesTheProgramOnlyWithANewerBuild()
        ' The test runs twice, with the update file dated one day older and one day newer than
        ' now; only the newer build replaces the program.
        For Each bNewer As Boolean In {False, True}
            Using oEnv As New Env("UpdatePath", "upd")
                Dim oApp As Process = oEnv.RunApp()
                Dim sNew As String = Path.Combine(oEnv.Folder, "upd", "APItemImg.exe")
                Directory.CreateDirectory(Path.GetDirectoryName(sNew))
                File.WriteAllText(sNew, "new build")
                File.SetLastWriteTime(sNew, Now.AddDays(If(bNewer, 1, -1)))
                ' The test waits for this startup log line so that the update button can be
                ' clicked.
                Assert.True(oEnv.WaitLog("TblInfoAreaName="))
                Env.ClickWindow("更新版本")
                Assert.True(oEnv.WaitLog(If(bNewer, "frmMsg: 程式已更新, 請重新啟動", "frmMsg: 已是最新版本")))
                Env.ClickWindow("OK")
                ' A newer build makes the app exit within 20 seconds. An older one leaves it
                ' running after 2 seconds, so it is killed.
                Assert.Equal(bNewer, oApp.WaitForExit(If(bNewer, 20000, 2000)))
                If Not bNewer Then oApp.Kill()
                ' When replaced, the exe holds the new text and the old one is kept as .BAK.
                ' Otherwise the exe still starts with the executable header MZ.
                Assert.Equal(If(bNewer, "new build", "MZ"), File.ReadAllText(Path.Combine(oEnv.Folder, "APItemImg.exe")).Substring(0, If(bNewer, 9, 2)))
                Assert.Equal(bNewer, File.Exists(Path.Combine(oEnv.Folder, "APItemImg.exe.BAK")))
            End Using
        Next
    End Sub
End Class
