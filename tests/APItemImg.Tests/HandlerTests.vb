Imports System.IO

Public Class HandlerTests
    <Fact>
    Public Sub SettingsButtonsWriteTheIni()
        Using oEnv As New Env()
            Dim f = oEnv.Form()
            Dim sIni As String = Path.Combine(oEnv.Folder, "APItemImg.ini")
            f.txtFTPHost.Text = "127.0.0.1:2121"
            f.txtFTPLoginID.Text = "menu"
            f.txtFTPLoginPWD.Text = "secret"
            f.txtFTPUpDir.Text = "www/img"
            ' Each button saves its own textbox under PARAM; GCNT keeps the value Env wrote.
            For Each oButton As Button In {f.cmdFTPHost, f.cmdFTPLoginID, f.cmdFTPLoginPWD, f.cmdFTPUpDir}
                Env.Click(oButton)
            Next
            Assert.Equal({"127.0.0.1:2121", "menu", "secret", "www/img", "Data Source=BKSQL.db"},
                         {"FTPHost", "FTPLoginID", "FTPLoginPWD", "FTPUpDir", "GCNT"}.Select(Function(k) getIni(sIni, "PARAM", k)).ToArray())
            ' The status label names the key that was just saved.
            Assert.Contains("FTPUpDir", f.lblMsg.Text)
            oEnv.InputText = "http://shop.test/img"
            Env.Click(f.cmdHttpImgDir)
            ' A cancelled input box (Nothing) keeps the previous URL in both the textbox and the
            ' ini.
            oEnv.InputText = Nothing
            Env.Click(f.cmdHttpImgDir)
            Assert.Equal({"http://shop.test/img", "http://shop.test/img"}, {f.txtHttpImgDir.Text, getIni(sIni, "PARAM", "HttpImgDir")})
        End Using
    End Sub

    <Fact>
    Public Sub ItemAndTypeExtensionsAreWrittenToItemExt()
        Using oEnv As New Env()
            Dim f = oEnv.Form()
            f.txtTypeNameENG.Text = "Grill"
            f.txtTypeNameJP.Text = "グリル"
            ' cmdOK3 stores the type's English and Japanese names in the TYPENO_1 row of ItemExt,
            ' in the ItemDscpENG and ItemDscpJP columns.
            Env.Click(f.cmdOK3)
            Env.Click(Env.Items(f)(0))
            f.txtItemNameENG.Text = "Chicken skewer"
            f.txtItemNameJP.Text = "焼き鳥"
            f.txtItemDscpENG.Text = "Charcoal grilled"
            f.txtItemDscpJP.Text = "炭火焼き"
            ' cmdOK2 saves the selected item's English and Japanese names and descriptions.
            ' cmdUpdItemEXT then saves the description, the display name and NoMPO.
            Env.Click(f.cmdOK2)
            f.txtItemDscp.Text = "新簡介"
            f.txtDispName.Text = "串燒"
            f.chkNoMPO.Checked = True
            Env.Click(f.cmdUpdItemEXT)
            ' The rows are joined with "|", and the descending order puts TYPENO_1 first; the
            ' Replace removes 燒烤 from that row's ItemDscp. NoMPO comes out as 1 for the ticked
            ' item and 0 for the type.
            Assert.Equal({"TYPENO_1|||Grill|グリル|0", "001_00001|新簡介|串燒|Charcoal grilled|炭火焼き|1"},
                         oEnv.Query("MenuExt.db", "select ItemCode, ItemDscp, DispName, ItemDscpENG, ItemDscpJP, NoMPO from ItemExt where ItemCode in ('TYPENO_1', '001_00001') order by ItemCode desc").
                         Select(Function(r) r.Replace("燒烤", "")).ToArray())
            Assert.Equal({"Chicken skewer|焼き鳥"}, oEnv.Query("MenuExt.db", "select ItemNameENG, ItemNameJP from ItemExt where ItemCode = '001_00001'").ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ButtonsThatNeedAnItemCodeAskForOne()
        Using oEnv As New Env()
            Dim f = oEnv.Form()
            f.txtItemNameENG.Text = "x"
            ' With no item selected, each of the four buttons asks for a code, and the English
            ' text typed earlier is not saved.
            For Each oButton As Button In {f.cmdOK2, f.cmdUpdItemEXT, f.cmdUpdItemCode, f.cmdImg2Upload}
                Env.Click(oButton)
            Next
            Assert.Equal(Enumerable.Repeat("請先設定代碼", 4).ToArray(), oEnv.Messages.ToArray())
            Assert.Empty(oEnv.Query("MenuExt.db", "select RNo from ItemExt where ItemNameENG is not null"))
        End Using
    End Sub

    <Fact>
    Public Sub ItemCodeChangeMovesRowsAndPhoto()
        Using oEnv As New Env()
            Dim sJpg As String = Path.Combine(oEnv.AppDir, "ItemJPG")
            Env.SaveJpeg(Path.Combine(sJpg, "001_00001.jpg"), 20, 10)
            Dim f = oEnv.Form()
            Env.Click(Env.Items(f)(0))
            oEnv.InputText = Nothing
            ' Cancelling the input leaves the code unchanged, and the MPO code field shows the
            ' current code.
            Env.Click(f.cmdUpdItemCode)
            Assert.Equal("001_00001", f.txtItemCodeMPO.Text)
            oEnv.InputText = "SK01"
            ' A new code is applied to the ItemExt row and the MENUITEM row, and the photo is
            ' renamed to SK01.jpg.
            Env.Click(f.cmdUpdItemCode)
            Assert.Equal({"SK01", "SK01"}, {f.txtItemCode.Text, f.txtItemCodeMPO.Text})
            Assert.Equal({"炭火慢烤的雞肉串"}, oEnv.Query("MenuExt.db", "select ItemDscp from ItemExt where ItemCode = 'SK01'").ToArray())
            Assert.Equal({"雞肉串燒"}, oEnv.Query("BKSQL.db", "select ItemName from MENUITEM where ItemCode = 'SK01'").ToArray())
            Assert.Equal({"SK01.jpg"}, Directory.GetFiles(sJpg).Select(Function(s) Path.GetFileName(s)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub PhotoIsQueuedForUploadAgainOrNamedWhenMissing()
        Using oEnv As New Env()
            Dim sJpg As String = Path.Combine(oEnv.AppDir, "ItemJPG")
            Env.SaveJpeg(Path.Combine(sJpg, "001_00001.jpg"), 20, 10)
            Dim f = oEnv.Form()
            Env.Click(Env.Items(f)(0))
            Env.Click(f.cmdImg2Upload)
            ' The queued copy in Upload matches the ItemJPG photo byte for byte.
            Assert.Equal(File.ReadAllBytes(Path.Combine(sJpg, "001_00001.jpg")), File.ReadAllBytes(Path.Combine(oEnv.AppDir, "Upload", "001_00001.jpg")))
            Env.Click(Env.Items(f)(1))
            Env.Click(f.cmdImg2Upload)
            ' The second item has no photo, so the message gives the full path that was looked
            ' for.
            Assert.Equal({"已放入Upload區, 等待上傳:001_00001.jpg", "圖檔不存在:" & oEnv.AppDir & "\ItemJPG\001_00002.jpg"}, oEnv.Messages.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub TitleShowsVersionAndFTPHostDecidesTheExportButton()
        Using oEnv As New Env()
            Dim f = oEnv.Form()
            ' Clicking the title shows the version and update date in the status label.
            Env.Click(f.lblTitle)
            Assert.Contains(App.Version & " " & App.UpdateDate, f.lblMsg.Text)
            Assert.True(f.cmdGenMenuJSON.Visible)
            ' Visibility follows the host textbox as it changes, with no button click needed.
            f.txtFTPHost.Text = "ftp.shop.test"
            Assert.False(f.cmdGenMenuJSON.Visible)
            f.txtFTPHost.Text = ""
            Assert.True(f.cmdGenMenuJSON.Visible)
        End Using
    End Sub
End Class
