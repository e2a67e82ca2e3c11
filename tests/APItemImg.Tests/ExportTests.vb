Imports System.IO

Public Class ExportTests
    ''' <summary>
    ''' Projects one column of the parsed JSON rows to strings, keeping row order, so a whole column
    ''' can be compared at once; a row without that key throws rather than yielding Nothing.
    ''' </summary>
    Private Shared Function Field(ByVal pRows As List(Of Dictionary(Of String, Object)), ByVal psField As String) As String()
        Return pRows.Select(Function(r) CStr(r(psField))).ToArray()
    End Function

    <Fact>
    Public Sub ExportButtonWritesTheMenuFilesByTheirRules()
        Using oEnv As New Env()
            Dim f = oEnv.Form()
            ' Type texts are kept in ItemExt under the code TYPENO_1, and the export reads their
            ' ItemDscpENG and ItemDscpJP columns as TypeNameENG and TypeNameJP, as checked below.
            oEnv.Query("MenuExt.db", "update ItemExt set ItemDscpENG = 'Grill', ItemDscpJP = 'グリル' where ItemCode = 'TYPENO_1'")
            oEnv.Query("MenuExt.db", "update ItemExt set ItemNameENG = 'Chicken skewer', ItemDscpJP = '焼き鳥' where ItemCode = '001_00001'")
            ' The item named 布丁 gets code 003_00001 in the main database, and its ItemExt row has
            ' NoMPO NULL; the export still lists it, as checked below.
            oEnv.Query("BKSQL.db", "update MENUITEM set ItemCode = '003_00001' where ItemName = '布丁'")
            oEnv.Query("MenuExt.db", "insert into ItemExt (ItemCode, NoMPO) values ('003_00001', NULL)")
            ' The button shows only while no FTP host is set, and this Env sets none.
            Assert.True(f.cmdGenMenuJSON.Visible)
            Env.Click(f.cmdGenMenuJSON)
            Dim sUpload As String = Path.Combine(oEnv.AppDir, "Upload")
            ' The message joins AppDir and Upload with a literal backslash rather than
            ' Path.Combine, so the expected text is built the same way.
            Assert.Equal({"手機點餐MENU檔轉出:" & oEnv.AppDir & "\Upload"}, oEnv.Messages.ToArray())

            Dim oTypes = Env.Json(Path.Combine(sUpload, "MenuType.php"))
            ' The type file has 40 rows numbered "1" to "40", in that order.
            Assert.Equal(Enumerable.Range(1, 40).Select(Function(i) CStr(i)).ToArray(), Field(oTypes, "TypeNo"))
            Assert.Equal({"燒烤", "Grill", "グリル", "小份"}, {oTypes(0)("TypeName"), oTypes(0)("TypeNameENG"), oTypes(0)("TypeNameJP"), oTypes(0)("Price1Cap")})
            Dim oItems = Env.Json(Path.Combine(sUpload, "MenuItem.php"))
            ' Item 001_00002 and item number 950 are left out of MenuItem.php, while the re-coded
            ' 003_00001 is kept.
            Assert.DoesNotContain("001_00002", Field(oItems, "ItemCode"))
            Assert.Contains("003_00001", Field(oItems, "ItemCode"))
            Assert.DoesNotContain("950", Field(oItems, "ItemNo"))
            ' ImgFile is the image URL prefix followed by the item code and .jpg, and Remark
            ' carries the item description.
            Assert.Equal({"雞肉串燒", "http://localhost/menu/img/001_00001.jpg", "炭火慢烤的雞肉串", "Chicken skewer", "焼き鳥"},
                         {oItems(0)("ItemName"), oItems(0)("ImgFile"), oItems(0)("Remark"), oItems(0)("ItemNameENG"), oItems(0)("ItemDscpJP")})
            Assert.Equal({"&HC0C0FF", "素食"}, {oItems(1)("ImgFile"), oItems(1)("Remark")})
            Assert.Equal(3, Env.Json(Path.Combine(sUpload, "MenuNote.php")).Count)
            Assert.Equal({"A1桌", "A2桌", "包廂"}, Field(Env.Json(Path.Combine(sUpload, "TblInfo.php")), "TblName"))
            Assert.Equal({"Cash", "Credit card"}, Field(Env.Json(Path.Combine(sUpload, "xxCode.php")), "DscpE"))
            ' The user passwords are compared as fixed strings, one per row in row order, so any
            ' change to how UserPwd is written breaks this check.
            Assert.Equal({"03ac674216f3e15c761ee1a5e255f067953623c8b388b4459e13f978d7c846f4",
                          "88d4266fd4e6338d13b845fcf289579d209c897823b9217da3e161936f031589",
                          "8c1f1046219ddd216a023f792356ddf127fce372a72ec9b4cdac989ee5b0b455"},
                         Field(Env.Json(Path.Combine(sUpload, "ID_USER.php")), "UserPwd"))

            ' A second export keeps the earlier MenuType.php as MenuType.php.BAK before writing
            ' the new one; the marker text proves which copy survived.
            File.WriteAllText(Path.Combine(sUpload, "MenuType.php"), "old")
            Env.Click(f.cmdGenMenuJSON)
            Assert.Equal("old", File.ReadAllText(Path.Combine(sUpload, "MenuType.php.BAK")))
        End Using
    End Sub

    <Fact>
    Public Sub CommandLineAGExportsWithJapaneseConversionAndEnds()
        ' With BIG5JP set to Y, exported text is converted, so 燒, 雞 and 麵 come out as 焼, 鶏 and 麺
        ' below.
        Using oEnv As New Env("BIG5JP", "Y")
            ' The app runs as its own process, so the test learns that the export is done from the
            ' frmMsg line in the log.
            Dim oApp As Process = oEnv.RunApp("AG")
            Assert.True(oEnv.WaitLog("frmMsg: 手機點餐MENU檔轉出:"))
            Dim sUpload As String = Path.Combine(oEnv.Folder, "Upload")
            Assert.Equal("焼烤", Env.Json(Path.Combine(sUpload, "MenuType.php"))(0)("TypeName"))
            Assert.Equal("鶏肉串焼", Env.Json(Path.Combine(sUpload, "MenuItem.php"))(0)("ItemName"))
            Assert.Contains("加麺", Env.Json(Path.Combine(sUpload, "MenuNote.php")).Select(Function(r) CStr(r("ItemNote"))))
            ' Six .php files are written, the same six that the button export produces.
            Assert.Equal(6, Directory.GetFiles(sUpload, "*.php").Length)
            Env.ClickWindow("OK")
            ' After the message is acknowledged, the AG run exits on its own within 20 seconds.
            Assert.True(oApp.WaitForExit(20000))
        End Using
    End Sub

    <Fact>
    Public Sub CommandLineGFWithoutExtensionDatabaseKeepsTheForm()
        ' The extension connection string points at a database file that doesn't exist.
        Using oEnv As New Env("CntMenuExt", "Data Source=Missing.db")
            Dim oApp As Process = oEnv.RunApp("GF")
            Try
                Assert.True(oEnv.WaitLog("frmMsg: 無法開啟延伸資料庫, 無法作業"))
                Env.ClickWindow("OK")
                ' Unlike AG, GF leaves the form open after the error, and nothing is exported.
                Assert.False(oApp.WaitForExit(3000))
                Assert.False(File.Exists(Path.Combine(oEnv.Folder, "Upload", "MenuType.php")))
            Finally
                ' The process is killed in Finally, so a failed assertion doesn't leave it
                ' running.
                oApp.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AvmModeExportsIntoItsOwnFolder()
        Using oEnv As New Env("AVMJSONPath", "avm")
            ' With AVM=Y in the AP7 file, the first left tab and the upload button are hidden, and
            ' cmdGenJSON writes into AVMJSONPath.
            oEnv.WriteAP7("AVM=Y")
            Directory.CreateDirectory(Path.Combine(oEnv.Folder, "avm"))
            Dim f = oEnv.Form()
            Assert.False(f.tabLeft.TabPages(0).TabVisible)
            Assert.False(f.cmdImg2Upload.Visible)
            Env.Click(f.cmdGenJSON)
            ' The message shows the configured path as written, not resolved against the folder.
            Assert.Equal({"手機點餐MENU檔轉出:avm"}, oEnv.Messages.ToArray())
            Assert.Equal(6, Directory.GetFiles(Path.Combine(oEnv.Folder, "avm"), "*.php").Length)
        End Using
    End Sub

    <Fact>
    Public Sub JapaneseConversionWithoutItsTableAsksForItAndLeavesTheText()
        Using oEnv As New Env("BIG5JP", "Y")
            ' Without JPUnicode.txt, the export asks for the table first, still writes the files,
            ' and leaves 燒 unconverted.
            File.Delete(Path.Combine(oEnv.AppDir, "JPUnicode.txt"))
            Dim f = oEnv.Form()
            Env.Click(f.cmdGenMenuJSON)
            Assert.Equal("請安裝日文轉換字碼表", oEnv.Messages(0))
            Assert.Equal("燒烤", Env.Json(Path.Combine(oEnv.AppDir, "Upload", "MenuType.php"))(0)("TypeName"))
        End Using
    End Sub
End Class
