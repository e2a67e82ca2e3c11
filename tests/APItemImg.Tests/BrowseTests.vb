Imports System.IO

Public Class BrowseTests
    ''' <summary>
    ''' Each button is reduced to its text, or "-" when hidden, so one array checks both a button's
    ''' label and whether it shows.
    ''' </summary>
    Private Shared Function Texts(ByVal pButtons As IEnumerable(Of Button)) As String()
        Return pButtons.Select(Function(b) If(b.Visible, b.Text, "-")).ToArray()
    End Function

    <Fact>
    Public Sub StartReadsSettingsOpensDatabasesAndLaysOutTypes()
        ' The pairs passed to Env are written into PARAM of the folder's INI copy before the form
        ' starts, so the two FTP boxes below must show these values rather than the shipped ones.
        Using oEnv As New Env("FTPHost", "127.0.0.1:2121", "FTPLoginID", "menu")
            Dim f = oEnv.Form()
            ' cid counts from 0, so these are the four columns after the seventh of ItemExt, which
            ' must be present once the form has started.
            Assert.Equal({"ItemNameENG", "ItemNameJP", "ItemDscpENG", "ItemDscpJP"},
                         oEnv.Query("MenuExt.db", "select name from pragma_table_info('ItemExt') where cid > 6").ToArray())
            Assert.Equal(30, f.plMenuType.Controls.Count)
            Assert.Equal(30, f.plMenuItem.Controls.Count)
            Assert.True(f.pag1.TabVisible)
            Assert.False(f.pagItemData.TabVisible)
            Assert.Equal("127.0.0.1:2121", f.txtFTPHost.Text)
            Assert.Equal("menu", f.txtFTPLoginID.Text)
            Assert.Equal("http://localhost/menu/img", f.txtHttpImgDir.Text)
            Assert.False(f.cmdGenMenuJSON.Visible)
            Assert.False(f.cmdGenJSON.Visible)
            ' Env deletes both folders before each test, so finding them here shows that starting
            ' the form creates them.
            Assert.True(Directory.Exists(Path.Combine(oEnv.AppDir, "ItemJPG")))
            Assert.True(Directory.Exists(Path.Combine(oEnv.AppDir, "Upload")))
        End Using
    End Sub

    <Fact>
    Public Sub SecondCopyIsRefusedAndExitEndsTheProgram()
        Using oEnv As New Env()
            ' The program runs as its own process; the logged "TblInfoAreaName=" line is the sign
            ' that the first copy has finished starting before the second is launched.
            Dim oFirst As Process = oEnv.RunApp()
            Assert.True(oEnv.WaitLog("TblInfoAreaName="))
            Dim oSecond As Process = oEnv.RunApp()
            Assert.True(oSecond.WaitForExit(20000))
            Assert.False(oFirst.HasExited)
            ' ClickWindow matches a window by its name, here the exit button's text, and clicks it
            ' with xdotool because the window belongs to another process.
            Env.ClickWindow("結束")
            Assert.True(oFirst.WaitForExit(20000))
        End Using
    End Sub

    <Fact>
    Public Sub WrongMainConnectionShowsTheErrorAndEnds()
        ' FitsConnection opens SQLite with FailIfMissing=True, so a missing file leaves the main
        ' connection closed; frmMsg logs its text, which is what WaitLog looks for.
        Using oEnv As New Env("GCNT", "Data Source=Missing.db")
            Dim oApp As Process = oEnv.RunApp()
            Assert.True(oEnv.WaitLog("frmMsg: DB連線錯誤::Data Source=Missing.db"))
            ' The dialog is in the other process, out of reach of Env's timer, so it is clicked by
            ' window name.
            Env.ClickWindow("OK")
            Assert.True(oApp.WaitForExit(20000))
        End Using
    End Sub

    <Fact>
    Public Sub TypeButtonsTakeRemarkColoursAndPageOnTheLastButton()
        Using oEnv As New Env()
            Dim f = oEnv.Form()
            Dim oTypes As List(Of Button) = Env.Types(f)
            Assert.Equal(Color.FromArgb(&H80, &HFF, &H80).ToArgb(), oTypes(0).BackColor.ToArgb())
            Assert.Equal(Color.Yellow.ToArgb(), oTypes(3).BackColor.ToArgb())
            Assert.Equal("類別29", oTypes(28).Text)
            Assert.Equal("下一頁", oTypes(29).Text)
            Env.Click(oTypes(29))
            ' The sample has 40 types: page one shows 29 with the last button as pager, page two
            ' the 11 from 類別30 to 類別40 in buttons 0 to 10, with 11 onward hidden.
            Assert.Equal({"類別30", "類別40", "-", "下一頁"}, Texts({oTypes(0), oTypes(10), oTypes(11), oTypes(29)}))
            Assert.Equal("0", oTypes(29).Tag)
            ' Paging alone selects no type: the label and items still belong to the first type,
            ' and ItemExt gains no type row.
            Assert.Equal({"燒烤", "雞肉串燒"}, {f.lblTypeName.Text, Env.Items(f)(0).Text})
            Assert.Equal({"TYPENO_1"}, oEnv.Query("MenuExt.db", "select ItemCode from ItemExt where ItemCode like 'TYPENO%'").ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub TypeRowsAndColumnsFollowTheTypeCount()
        ' Each pair is {types kept, buttons expected}; deleting TypeNo from n+1 to 40 keeps n
        ' types, e.g. 33 types give 35 buttons, all 33 shown with no pager, while 12 types give
        ' exactly 12. Each case needs a fresh Env because the delete must happen before the form
        ' is made.
        For Each oCase As Integer() In {New Integer() {33, 35}, New Integer() {25, 30}, New Integer() {19, 24}, New Integer() {13, 18}, New Integer() {12, 12}}
            Using oEnv As New Env()
                oEnv.Query("BKSQL.db", "delete from MENUTYPE where TypeNo > " & oCase(0) & " and TypeNo < 41")
                Dim f = oEnv.Form()
                Assert.Equal(oCase(1), f.plMenuType.Controls.Count)
                Assert.Equal(oCase(0), Env.Types(f).Where(Function(b) b.Visible).Count())
            End Using
        Next
    End Sub

    <Fact>
    Public Sub TypeClickShowsItemsAndKeepsTheTypeRowInItemExt()
        Using oEnv As New Env()
            Dim f = oEnv.Form()
            Assert.Equal({"TYPENO_1|燒烤"}, oEnv.Query("MenuExt.db", "select ItemCode, ItemDscp from ItemExt where ItemCode like 'TYPENO%'").ToArray())
            Dim oItems As List(Of Button) = Env.Items(f)
            ' The first type has three items, so the fourth and later buttons are left with empty
            ' text.
            Assert.Equal({"雞肉串燒", "燒烤單價拼盤", "烤香菇", ""}, oItems.Take(4).Select(Function(b) b.Text).ToArray())
            Assert.Equal(Color.FromArgb(&HFF, &HC0, &HC0).ToArgb(), oItems(2).BackColor.ToArgb())
            ' A TYPENO_3 row made beforehand must be read for the English and Japanese names, and
            ' clicking must not add a second row for that type.
            oEnv.Query("MenuExt.db", "insert into ItemExt (ItemCode, ItemDscpENG, ItemDscpJP) values ('TYPENO_3', 'Dessert', 'デザート')")
            Env.Click(Env.Types(f)(2))
            Assert.Equal({"甜點", "TYPENO_3", "Dessert", "デザート"}, {f.lblTypeName.Text, f.lblTypeName.Tag, f.txtTypeNameENG.Text, f.txtTypeNameJP.Text})
            ' oItems was taken before the click and still shows the new type's items, so the
            ' panel's buttons are reused, not replaced.
            Assert.Equal("布丁", oItems(0).Text)
            Assert.Equal(1, oEnv.Query("MenuExt.db", "select RNo from ItemExt where ItemCode = 'TYPENO_3'").Count)
        End Using
    End Sub

    <Fact>
    Public Sub ItemPagerShowsThirtyItemsAPage()
        Using oEnv As New Env()
            Dim f = oEnv.Form()
            Dim oItems As List(Of Button) = Env.Items(f)
            Env.Click(Env.Types(f)(1))
            ' The second type has 35 items: 01 to 30 on page one, 31 to 35 on page two with the
            ' sixth button blank, and each pager button shows only where there is a page to go to.
            Assert.Equal({"拉麵01", "拉麵30"}, {oItems(0).Text, oItems(29).Text})
            Assert.True(f.btnNextPage.Visible)
            Assert.False(f.btnPrevPage.Visible)
            Env.Click(f.btnNextPage)
            Assert.Equal({"拉麵31", "拉麵35", ""}, {oItems(0).Text, oItems(4).Text, oItems(5).Text})
            Assert.False(f.btnNextPage.Visible)
            Assert.True(f.btnPrevPage.Visible)
            Env.Click(f.btnPrevPage)
            Assert.Equal("拉麵01", oItems(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ItemClickShowsDataCaptionsPhotoAndItemExt()
        Using oEnv As New Env()
            ' A 20 by 10 JPEG named after the item code is saved before the form starts; a width
            ' of 20 shows that the photo came from this file.
            Env.SaveJpeg(Path.Combine(oEnv.AppDir, "ItemJPG", "001_00001.jpg"), 20, 10)
            Dim f = oEnv.Form()
            Env.Click(Env.Items(f)(0))
            Assert.Equal({"001_00001", "雞肉串燒", "120", "小份", "大份", "炭火慢烤的雞肉串", "雞肉串"},
                         {f.txtItemCodeMPO.Text, f.txtItemName.Text, f.txtPrice1.Text, f.lblPrice1.Text, f.lblPrice3.Text, f.txtItemDscp.Text, f.txtDispName.Text})
            Assert.Equal(20, f.picImage.Image.Width)
            Assert.True(f.pagItemImage.Visible)
            Env.Click(Env.Types(f)(2))
            Env.Click(Env.Items(f)(0))
            ' The price captions depend on the type: type 1 shows 小份 and 大份, while type 3 shows 單價
            ' and hides the second price.
            Assert.Equal("單價", f.lblPrice1.Text)
            Assert.False(f.txtPrice2.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ItemWithoutCodeGetsOneOnBothSidesOfRNo100000()
        Using oEnv As New Env()
            Dim f = oEnv.Form()
            Env.Click(Env.Items(f)(2))
            ' RNo 4 gives 001_00004, the RNo padded to five digits, and the code is written to
            ' both ItemExt and MENUITEM, with the item name kept in Remark.
            Assert.Equal("001_00004", f.txtItemCodeMPO.Text)
            Assert.Equal({"001_00004||烤香菇"}, oEnv.Query("MenuExt.db", "select ItemCode, ItemDscp, Remark from ItemExt where RNo = 4").ToArray())
            Assert.Equal({"001_00004"}, oEnv.Query("BKSQL.db", "select ItemCode from MENUITEM where ItemName = '烤香菇'").ToArray())
            ' With seq at 99999, SQLite's AUTOINCREMENT gives the next row RNo 100000, whose code
            ' no longer follows the type_RNo form.
            oEnv.Query("MenuExt.db", "update sqlite_sequence set seq = 99999 where name = 'ItemExt'")
            Env.Click(Env.Types(f)(2))
            Env.Click(Env.Items(f)(0))
            Assert.Equal("A00100001", f.txtItemCodeMPO.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheItemBackWithTheUser()
        Using oEnv As New Env()
            Dim f = oEnv.Form()
            Env.Click(Env.Items(f)(0))
            f.txtPrice1.Text = "135"
            f.txtRemark.Text = "限量"
            f.chkOpenCode.Checked = True
            Env.Click(f.cmdSave)
            ' A checked box is stored as "Y", and UserID is expected to be the login name of the
            ' account running the test.
            Assert.Equal({"135|限量|Y|" & Environment.UserName},
                         oEnv.Query("BKSQL.db", "select Price1, Remark, OpenCode, UserID from MENUITEM where ItemCode = '001_00001'").ToArray())
        End Using
    End Sub
End Class
