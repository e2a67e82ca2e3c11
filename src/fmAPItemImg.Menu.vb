' Drives a paged grid of menu-type and menu-item buttons and an item detail page, all backed by
' database queries. A type button click fills the item grid through DispItemByNo and loads or
' creates an ItemExt row for that type. An item button click runs DispItemInfo, which fills the
' detail fields and then CheckAddMenuEXT, which loads or creates the item's ItemExt row and may
' assign a generated item code. msTypeNo and miItemPage hold the current type and page, and the
' prev/next handlers change them before redisplaying. cmdSelectImage_Click stores a scaled image
' under the item code, and cmdSave_Click writes edits back through the MENUITEM kept in
' pagItemData.Tag.
Partial Public Class fmAPItemImg
    Inherits System.Windows.Forms.Form

    Private mUnicodeMap As New Dictionary(Of String, String)
    Private msVERSION_ID As String = "R.220128"
    ''' <summary>
    ''' DisplayMenuItem looks items up with the item number as a string key, so the key for ItemNo 1
    ''' is "1".
    ''' </summary>
    Private mItemList As New FitsCollection(Of MENUITEM)
    ''' <summary>
    ''' DisplayMenuType reads this by position, one page of TypeMax entries at a time.
    ''' </summary>
    Private mTypeList As New FitsCollection(Of MENUTYPE)
    ''' <summary>
    ''' Filled row by row by AddButtonToPanel, so a button's index equals row * columns + column.
    ''' </summary>
    Private mTypeButtonList As New List(Of Button)
    Private mItemButtonList As New List(Of Button)
    ''' <summary>
    ''' Kept as Object and passed straight to the Font constructor as the em size when the buttons
    ''' are built.
    ''' </summary>
    Private mvMenuTypeFontSize As Object = 12
    Private mvMenuItemFontSize As Object = 11
    ''' <summary>
    ''' An empty name makes AddButtonToPanel fall back to Arial.
    ''' </summary>
    Private msMenuFontName As String = ""
    ''' <summary>
    ''' Pixel width that cmdSelectImage_Click scales every chosen image to before saving it.
    ''' </summary>
    Private miImgWidth As Integer = 640

    ''' <summary>
    ''' Click handler for the type buttons. The button's tag holds the type number, and its text
    ''' holds the type name.
    ''' </summary>
    Private Sub cmdMenuType(sender As Object, e As EventArgs)
        On Error GoTo ErrHandler
        Dim vButton As Button = sender
        Dim vTag As String = vButton.Tag & ""
        Dim vText As String = vButton.Text
        Dim vBackColor As Color = vButton.BackColor
        Dim vRecAffected As Integer
        ' The next-page type button only pages the type buttons, using its own tag.
        If vText = _T("下一頁", "") Then
            DispMENUTYPE(vTag)
            Exit Sub
        End If
        ' Blank slots carry an empty tag, so clicking them does nothing.
        If vTag = "" Then
        Else
            msTypeNo = vTag
            ' Choosing a type always restarts its item list at page 1.
            miItemPage = 1
            DispItemByNo(msTypeNo, vBackColor, miItemPage)
            btnNextPage.BackColor = vBackColor
            btnPrevPage.BackColor = vBackColor
            plMenuType.Tag = vTag
            ' A type's ItemExt key is "TYPENO_" followed by its tag, so tag "5" gives "TYPENO_5".
            Dim vItemCode As String = "TYPENO_" & msTypeNo
            Dim vRS As FitsRS
            lblTypeName.Text = vText
            lblTypeName.Tag = vItemCode
            Dim vSQL As String = "Select * From ItemExt Where ItemCode = " & QuotStr(vItemCode, False)
            vRS = mfcMenuExt.Execute(vSQL)
            ' On the first visit a row is inserted with the button text as ItemDscp and an empty
            ' remark, and the ENG/JP boxes are blanked.
            If vRS.EOF Then
                txtTypeNameENG.Text = ""
                txtTypeNameJP.Text = ""
                vSQL = "INSERT INTO ItemExt (ItemCode, ItemDscp, Remark, FileDate) "
                vSQL = vSQL & " VALUES ( " & QuotStr(vItemCode, False)
                vSQL = vSQL & " , " & QuotStr(vText, False)
                vSQL = vSQL & " , " & QuotStr("", False)
                vSQL = vSQL & " , " & mfcMenuExt.GetDateString & ")"
                mfcMenuExt.Execute(vSQL, vRecAffected)
                WriteLog("Add ItemExt for Type: " & vItemCode)
            Else
                txtTypeNameENG.Text = vRS("ItemDscpENG") & ""
                txtTypeNameJP.Text = vRS("ItemDscpJP") & ""
            End If
            tabLeft.SelectedIndex = 3

        End If
        Exit Sub
' ErrorProc is called with the method name, and Resume Next carries on from the statement after
' the failing one, so the later steps still run.
ErrHandler:
        ErrorProc("cmdMenuType")
        Resume Next
    End Sub
    ''' <summary>
    ''' Fills the item buttons with one page of a type's items. Each item is placed in the slot
    ''' given by its ItemNo, so gaps in the numbering leave blank buttons.
    ''' </summary>
    Private Sub DispItemByNo(psTypeNo As String, pTypeColor As Color, piPage As Integer)
        On Error GoTo ErrHandler
        Dim vRS As FitsRS
        ' Page N covers ItemNo (N-1)*ItemMax+1 to N*ItemMax. With ItemMax = 30, page 2 covers
        ' 31..60.
        Dim vStartItemNo As Integer = (piPage - 1) * ItemMax + 1
        Dim vEndItemNo As Integer = piPage * ItemMax
        vSQL = "SELECT RNo, ItemNo, ItemName, Remark,ItemCode, ImgFile FROM MENUITEM"
        vSQL = vSQL & " WHERE TypeNo = " & Val(psTypeNo)
        ' Item numbers of 900 and above are never shown in the grid.
        vSQL = vSQL & "   AND ItemNo < 900  "
        vSQL = vSQL & "   AND ItemNo >= " & vStartItemNo
        ' Reads one page past the end so that any row above vEndItemNo shows there is a next page.
        ' With ItemMax = 30, page 2 reads up to 90.
        vSQL = vSQL & "   AND ItemNo <= " & (vEndItemNo + ItemMax)
        vSQL = vSQL & " ORDER BY ItemNo"
        vRS = mCnt.Execute(vSQL)

        ' Reset all button
        btnNextPage.Visible = False
        btnPrevPage.Visible = False
        Dim vButton As Button

        ' Only text and tag are reset here, and visibility and color keep their last values until
        ' a row overwrites them.
        For ii As Integer = 0 To mItemButtonList.Count - 1
            vButton = mItemButtonList.Item(ii)
            vButton.Text = ""
            vButton.Tag = -1
        Next
        Dim vImgFile As String
        Dim vItemCode As String

        ' The previous-page button appears only after page 1, and its tag holds the target page.
        If piPage > 1 Then
            btnPrevPage.Visible = True
            btnPrevPage.Tag = piPage - 1
        End If

        Dim vItemIndex As Integer = 0
        Dim vItemNo As Integer
        While vRS.EOF = False
            vItemNo = Val(vRS("ItemNo"))
            vItemCode = vRS("ItemCode")
            vImgFile = vRS("ImgFile")

            ' The slot is the offset from the page start. On page 2 with ItemMax = 30, ItemNo 33
            ' lands in slot 2.
            vItemIndex = vItemNo - vStartItemNo
            If vItemIndex >= 0 Then
                ' Rows are ordered by ItemNo, so the first row past the page end proves a further
                ' page exists, and reading stops there.
                If vItemNo > vEndItemNo Then
                    btnNextPage.Visible = True
                    btnNextPage.Tag = piPage + 1
                    Exit While
                End If
                vButton = mItemButtonList.Item(vItemIndex)
                vButton.Text = vRS("ItemName")
                vButton.Tag = vRS("ItemName")
                vButton.Visible = True
                ' An ImgFile value that starts with the "&H" prefix is passed to TranlateColor
                ' together with the type color. Any other value uses the type color.
                If vImgFile.Length > 2 Then
                    If vImgFile.Substring(0, 2) = "&H" Then
                        vButton.BackColor = TranlateColor(vImgFile, pTypeColor, False)
                    Else
                        vButton.BackColor = pTypeColor
                    End If
                Else
                    vButton.BackColor = pTypeColor
                End If
            End If
            vRS.MoveNext()
        End While
        Exit Sub
ErrHandler:
        ErrorProc("DispItemByNo")
        Resume Next
    End Sub
    ''' <summary>
    ''' Loads the ItemExt row for the item code in txtItemCodeMPO into the ENG/JP, display-name and
    ''' NoMPO fields, and inserts a row when none exists.
    ''' </summary>
    Private Sub CheckAddMenuEXT()
        On Error GoTo ErrHandler
        Dim vSQL As String
        Dim vRS As FitsRS
        Dim vItemCode As String
        Dim vItemDscp As String
        Dim vRemark As String = ""
        Dim vMsg As String
        Dim vITEMCODEX As String
        Dim vRNo As Integer
        Dim vTYPENO As String
        Dim vNoMPO As Integer
        ' With no code, a temporary key is built from the current time in yyyyMMddhhmmss form. The
        ' marker "AA" goes in ItemDscp, and the item name goes in the remark.
        If txtItemCodeMPO.Text = "" Then
            vItemCode = Format(Now, "yyyyMMddhhmmss")
            vItemDscp = "AA"
            vRemark = txtItemName.Text
        Else
            vItemCode = txtItemCodeMPO.Text
            vItemDscp = ""
        End If
        ' The fields are cleared first, so they stay blank when the row has to be created.
        txtItemDscp.Text = ""
        txtDispName.Text = ""
        txtItemNameENG.Text = ""
        txtItemDscpENG.Text = ""
        txtItemNameJP.Text = ""
        txtItemDscpJP.Text = ""
        chkNoMPO.Checked = False
        vSQL = "Select * From ItemExt Where ItemCode = " & QuotStr(vItemCode, False)
        vRS = mfcMenuExt.Execute(vSQL)
        If vRS.EOF Then
            vSQL = "INSERT INTO ItemExt (ItemCode, ItemDscp, Remark, FileDate) "
            vSQL = vSQL & " VALUES ( " & QuotStr(vItemCode, False)
            vSQL = vSQL & " , " & QuotStr(vItemDscp, False)
            vSQL = vSQL & " , " & QuotStr(vRemark, False)
            vSQL = vSQL & " , " & mfcMenuExt.GetDateString & ")"
            ' Execute fills vRNo through its second argument, and that value is only logged before
            ' the re-read below replaces it.
            mfcMenuExt.Execute(vSQL, vRNo)
            WriteLog("Add ItemExt: " & vRNo)
            ' The row is read again to get its RNo, which the generated code is built from.
            vSQL = "Select * From ItemExt Where ItemCode = " & QuotStr(vItemCode, False)
            vRS = mfcMenuExt.Execute(vSQL)
            If vRS.EOF Then
                vMsg = "Error Add ItemExt"
                frmMsg.ShowMsg(vMsg, "", False)
            Else
                ' Only rows created under a temporary key are given a permanent code.
                If vItemDscp = "AA" Then
                    vRNo = ValFS(vRS("RNo") & "")
                    vTYPENO = txtTypeNo.Text
                    ' Below 100000 the RNo fits the five-digit pattern, and the code is the
                    ' three-digit type number, "_" and the RNo. Larger numbers switch to "A" plus
                    ' an eight-digit pattern.
                    If vRNo < 100000 Then
                        vITEMCODEX = "" &
                                     FormatFS(vTYPENO, "000") &
                                     "_" &
                                     FormatFS(vRNo, "00000")
                    Else
                        vITEMCODEX = "A" &
                                     FormatFS(vRNo, "00000000")
                    End If
                    vMsg = _T("自動設定品項代碼:", "") & vITEMCODEX

                    lblMsg.Text = vMsg
                    ' The ItemExt row is re-keyed from the timestamp to the new code, and the "AA"
                    ' marker is cleared.
                    vSQL = "UpDate ItemExt Set ItemCode = " & QuotStr(vITEMCODEX, False)
                    vSQL = vSQL & " , ItemDscp = '' "
                    vSQL = vSQL & " Where ItemCode = " & QuotStr(vItemCode, False)
                    mfcMenuExt.Execute(vSQL)

                    ' The new code is also written to every MenuItem row of this type and name,
                    ' through FitsDB.goFC rather than mCnt.
                    vSQL = "UpDate MenuItem Set ItemCode = " & QuotStr(vITEMCODEX, False)
                    vSQL = vSQL & " Where TypeNo = " & ValFS(txtTypeNo.Text)
                    vSQL = vSQL & "   And ItemName = " & QuotStr(txtItemName.Text, False)
                    FitsDB.goFC.Execute(vSQL)
                    txtItemCodeMPO.Text = vITEMCODEX
                End If
            End If
        Else
            txtItemDscp.Text = vRS("ItemDscp") & ""
            txtDispName.Text = vRS("DispName") & ""
            txtItemNameENG.Text = vRS("ItemNameENG") & ""
            txtItemDscpENG.Text = vRS("ItemDscpENG") & ""
            txtItemNameJP.Text = vRS("ItemNameJP") & ""
            txtItemDscpJP.Text = vRS("ItemDscpJP") & ""
            ' Any NoMPO value above zero checks the box, and zero, empty or non-numeric values
            ' leave it clear.
            vNoMPO = ValFS(vRS("NoMPO") & "")
            If vNoMPO > 0 Then
                chkNoMPO.Checked = True
            Else
                chkNoMPO.Checked = False
            End If
        End If
        Exit Sub
ErrHandler:
        ErrorProc("CheckAddMenuEXT")
        Resume Next
    End Sub
    ''' <summary>
    ''' The button text is used as the item name together with the current msTypeNo.
    ''' </summary>
    Private Sub cmdMenuItem(sender As Object, e As EventArgs)
        On Error GoTo ErrHandler
        Dim vButton As Button = sender
        tabLeft.SelectedIndex = 3
        Dim vItemName As String = vButton.Text
        DispItemInfo(msTypeNo, vItemName)
        Exit Sub
ErrHandler:
        ErrorProc("cmdMenuItem")
        Resume Next
    End Sub
    ''' <summary>
    ''' Looks up the item by type number and name, then its type, and exits without changing the
    ''' fields when either row is missing.
    ''' </summary>
    Private Sub DispItemInfo(psTypeNo As String, psItemName As String)
        On Error GoTo ErrHandler
        Dim vSQL As String = "select * from menuitem where typeno = " & Val(psTypeNo)
        vSQL = vSQL & " and itemname = " & QuotStr(psItemName, False)
        Dim vRS As FitsRS = mCnt.Execute(vSQL)
        If vRS.EOF Then
            Exit Sub
        End If
        Dim vItem As New MENUITEM(vRS)
        vSQL = "select * from MenuType  where typeno = " & Val(psTypeNo)
        vRS = mCnt.Execute(vSQL)
        If vRS.EOF Then
            Exit Sub
        End If
        Dim vType As New MENUTYPE(vRS)

        ' cmdSave_Click later reads the item from here.
        pagItemData.Tag = vItem
        lblItemName2.Text = vItem.ItemName
        txtTypeNo.Text = vItem.TypeNo
        txtItemName.Text = vItem.ItemName
        txtItemCode.Text = vItem.ItemCode
        ' A code of one character or less counts as no code, which makes CheckAddMenuEXT generate
        ' one.
        If Len(vItem.ItemCode) > 1 Then
            txtItemCodeMPO.Text = vItem.ItemCode
        Else
            txtItemCodeMPO.Text = ""
        End If
        txtItemType.Text = vItem.ItemType
        txtKPType.Text = vItem.KPtype
        txtAvailQty.Text = vItem.AvailQty
        txtAvailTime.Text = vItem.AvailTime
        txtPrice1.Text = vItem.Price1
        txtPrice2.Text = vItem.Price2
        txtPrice3.Text = vItem.Price3
        txtRemark.Text = vItem.Remark
        txtCtrlFlag.Text = vItem.CtrlFlag
        txtItemNo.Text = vItem.ItemNo
        If vItem.CtrlFlag = "Y" Then
            chkOpenCode.Checked = True
        Else
            chkOpenCode.Checked = False
        End If
        ' Captions come from the type. An empty caption for price 2 or 3 hides that price's box
        ' and label.
        If vType.Price1Cap = "" Then
            lblPrice1.Text = _T("單價", "")
        Else
            lblPrice1.Text = vType.Price1Cap
        End If
        If vType.Price2Cap = "" Then
            txtPrice2.Visible = False
            lblPrice2.Visible = False
        Else
            lblPrice2.Visible = True
            txtPrice2.Visible = True
            lblPrice2.Text = vType.Price2Cap
        End If
        If vType.Price3Cap = "" Then
            txtPrice3.Visible = False
            lblPrice3.Visible = False
        Else
            lblPrice3.Visible = True
            txtPrice3.Visible = True
            lblPrice3.Text = vType.Price3Cap
        End If
        ' The picture is cleared, then loaded from msItemJPGDir\<code>.jpg only when both the
        ' folder and the file exist.
        picImage.Image = Nothing
        If DirExists(msItemJPGDir) Then
            Dim vFile As String
            If txtItemCodeMPO.Text <> "" Then
                vFile = msItemJPGDir & "\" & txtItemCodeMPO.Text & ".jpg"
                If FileExists(vFile) Then
                    picImage.Image = LoadImageFromFile(vFile)
                Else
                    picImage.Image = Nothing
                End If
            End If
        End If
        ' Must run after txtItemCodeMPO is set, because it looks the ItemExt row up by that code.
        CheckAddMenuEXT()
        Exit Sub
ErrHandler:
        ErrorProc("DispItemInfo")
        Resume Next
    End Sub
    ''' <summary>
    ''' Rebuilds a panel as a rows × columns grid of equal buttons with 3-pixel gaps. Nothing
    ''' happens when rows is zero or less.
    ''' </summary>
    Private Sub AddButtonToPanel(ByRef pPanel As Panel, piRows As Integer, piCols As Integer,
                                 ByRef pList As System.Collections.Generic.List(Of Button))
        On Error GoTo ErrHandler
        Dim vButton As Button
        Dim vWidth As Integer
        Dim vHeight As Integer
        Dim vSpace As Integer = 3
        Dim vSpace2 As Integer = 0
        Dim vFontName As String
        If piRows <= 0 Then
            Exit Sub
        End If
        ' The panel's controls are cleared, but pList is only appended to.
        pPanel.Controls.Clear()

        ' The gaps take (rows + 1) * 3 pixels. For a 300-pixel panel with 4 rows, that is 15, and
        ' each button gets Int(285 / 4) = 71.
        vSpace2 = (piRows + 1) * vSpace
        vHeight = Int((pPanel.Height - vSpace2) / piRows)
        vSpace2 = (piCols + 1) * vSpace
        vWidth = Int((pPanel.Width - vSpace2) / piCols)
        If msMenuFontName = "" Then
            vFontName = "Arial"
        Else
            vFontName = msMenuFontName
        End If
        For ii As Integer = 0 To piRows - 1
            For jj As Integer = 0 To piCols - 1
                vButton = New Button
                vButton.Width = vWidth
                vButton.Height = vHeight
                vButton.Left = vSpace + jj * (vSpace + vWidth)
                vButton.Top = vSpace + ii * (vSpace + vHeight)
                vButton.FlatStyle = FlatStyle.Standard
                pPanel.Controls.Add(vButton)
                ' The panel's name selects the font size, color and click handler. A panel with
                ' any other name gets buttons with no handler.
                If pPanel.Name = "plMenuType" Then
                    vButton.Font = New System.Drawing.Font(vFontName, mvMenuTypeFontSize)
                    vButton.BackColor = Color.Yellow
                    AddHandler vButton.Click, AddressOf cmdMenuType

                ElseIf pPanel.Name = "plMenuItem" Then
                    vButton.Font = New System.Drawing.Font(vFontName, mvMenuItemFontSize)
                    vButton.BackColor = Color.Ivory
                    AddHandler vButton.Click, AddressOf cmdMenuItem
                End If
                pList.Add(vButton)
            Next
        Next
        Exit Sub
ErrHandler:
        ErrorProc("AddButtonToPanel")
        Resume Next
    End Sub

    Private Sub SetMenuTypeMode()
    End Sub
    Private Sub SetMenuItemMode()
    End Sub

    ''' <summary>
    ''' Builds a grid of green buttons numbered from 1 in row order, with a 4-pixel margin and
    ''' 2-pixel gaps. A 404-pixel-wide panel with 4 columns gives buttons Int(400 / 4) - 2 = 98
    ''' pixels wide.
    ''' </summary>
    Private Sub AddButton(RowCount As Integer, ColCount As Integer, ByRef pl As Panel,
                          ByRef pList As System.Collections.Generic.List(Of Button))
        Dim vTotalW As Integer = pl.Width - 4
        Dim vTotalH As Integer = pl.Height - 4

        Dim vWidth As Integer = Int(vTotalW / ColCount) - 2
        Dim vHeight As Integer = Int(vTotalH / RowCount) - 2
        Dim vStartNo As Integer = 1

        For ii As Integer = 1 To RowCount
            For jj As Integer = 1 To ColCount
                Dim vButton As New Button
                vButton.Width = vWidth
                vButton.Height = vHeight
                vButton.Left = 4 + (jj - 1) * (vWidth + 2)
                vButton.Top = 4 + (ii - 1) * (vHeight + 2)
                vButton.FlatStyle = FlatStyle.Standard
                vButton.BackColor = Color.PaleGreen
                pl.Controls.Add(vButton)
                vButton.Text = vStartNo
                vStartNo += 1
                pList.Add(vButton)
            Next
        Next

    End Sub
    ''' <summary>
    ''' End stops the whole process at once, without the usual form closing events.
    ''' </summary>
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        End
    End Sub

    ''' <summary>
    ''' Shows one page of types from mTypeList and hides unused buttons. With TypeMax = 20, button 0
    ''' on page 2 shows entry 20.
    ''' </summary>
    Private Sub DisplayMenuType()
        Dim vIndex As Integer = 0

        For ii As Integer = 0 To mTypeButtonList.Count - 1
            Dim vButton As Button = mTypeButtonList.Item(ii)
            vButton.Visible = False
            vButton.Text = ""
            ' The tag here holds the MENUTYPE object itself.
            vButton.Tag = Nothing

            vIndex = (mTypePage - 1) * TypeMax + ii
            If vIndex < mTypeList.Count Then
                Dim vType As MENUTYPE = mTypeList(vIndex)
                vButton.Text = vType.TypeName
                vButton.Tag = vType
                vButton.Visible = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Stores the item where DisplayItem and cmdSave_Click expect it, titles the tab with the item
    ''' name, and redraws the detail page.
    ''' </summary>
    Private Sub SelectMenuItem(pItem As MENUITEM)
        SetMenuItemMode()
        pagItemData.Tag = pItem
        pagItemData.Text = pItem.ItemName
        DisplayItem()
    End Sub
    Private Sub DisplayMenuItem()
        For ii As Integer = 0 To mItemButtonList.Count - 1
            Dim vButton As Button = mItemButtonList.Item(ii)
            vButton.Text = ""
            vButton.Tag = Nothing
            ' Buttons map to consecutive item numbers from 1, so button 0 on page 2 with ItemMax =
            ' 30 shows item "31".
            Dim vItemNo As Integer = (mItemPage - 1) * ItemMax + ii + 1
            Dim vKey As String = vItemNo

            If mItemList.ContainsKey(vKey) Then
                vButton.Text = mItemList(vKey).ItemName
                vButton.Tag = mItemList(vKey)
                If mItemList(vKey).ImgFile.Length > 2 Then
                    If mItemList(vKey).ImgFile.Substring(0, 2) = "&H" Then
                        ' Same "&H" color rule as in DispItemByNo, but with green as the fallback.
                        vButton.BackColor = TranlateColor(mItemList(vKey).ImgFile, Color.Green, False)
                    Else
                        vButton.BackColor = Color.Green
                    End If
                Else
                    vButton.BackColor = Color.Green
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills the detail page from the MENUITEM in pagItemData.Tag and the type in plMenuType.Tag,
    ''' and unlike DispItemInfo copies the item code to txtItemCodeMPO even when it is empty.
    ''' </summary>
    Private Sub DisplayItem()
        On Error GoTo ErrHandler

        Dim vItem As MENUITEM = pagItemData.Tag
        lblItemName2.Text = vItem.ItemName
        txtTypeNo.Text = vItem.TypeNo
        txtItemName.Text = vItem.ItemName
        txtItemCode.Text = vItem.ItemCode
        txtItemCodeMPO.Text = vItem.ItemCode
        txtItemType.Text = vItem.ItemType
        txtKPType.Text = vItem.KPtype
        txtAvailQty.Text = vItem.AvailQty
        txtAvailTime.Text = vItem.AvailTime
        txtPrice1.Text = vItem.Price1
        txtPrice2.Text = vItem.Price2
        txtPrice3.Text = vItem.Price3
        txtRemark.Text = vItem.Remark
        txtCtrlFlag.Text = vItem.CtrlFlag
        txtItemNo.Text = vItem.ItemNo
        If vItem.CtrlFlag = "Y" Then
            chkOpenCode.Checked = True
        Else
            chkOpenCode.Checked = False
        End If

        Dim vType As MENUTYPE = plMenuType.Tag
        If vType.Price1Cap = "" Then
            lblPrice1.Text = _T("單價", "")
        Else
            lblPrice1.Text = vType.Price1Cap
        End If
        If vType.Price2Cap = "" Then
            txtPrice2.Visible = False
            lblPrice2.Visible = False
        Else
            lblPrice2.Visible = True
            txtPrice2.Visible = True
            lblPrice2.Text = vType.Price2Cap
        End If
        If vType.Price3Cap = "" Then
            txtPrice3.Visible = False
            lblPrice3.Visible = False
        Else
            lblPrice3.Visible = True
            txtPrice3.Visible = True
            lblPrice3.Text = vType.Price3Cap
        End If
        picImage.Image = Nothing
        If DirExists(msItemJPGDir) Then
            Dim vFile As String
            If txtItemCodeMPO.Text <> "" Then
                vFile = msItemJPGDir & "\" & txtItemCodeMPO.Text & ".jpg"
                If FileExists(vFile) Then
                    picImage.Image = LoadImageFromFile(vFile)
                Else
                    picImage.Image = Nothing
                End If
            End If
        End If
        ' Runs last, so it sees the code that was just placed in txtItemCodeMPO.
        CheckAddMenuEXT()

        Exit Sub
ErrHandler:
        ErrorProc("DisplayItem")
        Resume Next
    End Sub

    ''' <summary>
    ''' Requires an item code, because the image is stored under it, and requires that msItemJPGDir
    ''' exists.
    ''' </summary>
    Private Sub cmdSelectImage_Click(sender As Object, e As EventArgs) Handles cmdSelectImage.Click
        On Error GoTo ErrHandler
        If txtItemCodeMPO.Text = "" Then
            Dim vMsg As String = _T("請先設定代碼", "")
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Sub
        End If

        Dim vErrMsg As String
        If Not DirExists(msItemJPGDir) Then
            vErrMsg = _T("圖檔存放目錄不存在:", "") & msItemJPGDir
            frmMsg.ShowMsg(vErrMsg, "", False)
            Exit Sub
        End If
        Dim vOpenFileDialog As New OpenFileDialog
        vOpenFileDialog.InitialDirectory = "C:\"
        vOpenFileDialog.Filter = _T("菜式圖檔 (*.jpg)|*.jpg", "")
        Dim vFilename As String = txtItemCodeMPO.Text & ".jpg"

        If vOpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim vFromFile As String = vOpenFileDialog.FileName
            Dim vImage As Image
            vImage = LoadImageFromFile(vFromFile)
            ' The previous picture is disposed before it is replaced, which releases its
            ' resources.
            If picImage.Image IsNot Nothing Then picImage.Image.Dispose()
            picImage.Image = vImage
            ' The copy is saved in the loaded image's raw format, even though the file name always
            ' ends in .jpg.
            Dim vFormat As Imaging.ImageFormat = vImage.RawFormat
            Dim vWidth As Integer = miImgWidth
            ' The height keeps the aspect ratio at the fixed width, so a 1280×960 source becomes
            ' 640×480.
            Dim vHeight As Integer = vWidth / vImage.Width * vImage.Height
            Dim vBmp As New Bitmap(vImage, vWidth, vHeight)
            Dim vToFile As String = msItemJPGDir & "\" & vFilename
            ' Any existing image for this code is deleted first, and FileMode.Create then writes
            ' the new one.
            If IO.File.Exists(vToFile) Then
                IO.File.Delete(vToFile)
            End If
            Using vStream As New IO.FileStream(vToFile, IO.FileMode.Create)
                vBmp.Save(vStream, vFormat)
            End Using
            vBmp.Dispose()
            If FileExists(vToFile) Then
                ' In AVM mode "Y" the image is only saved locally. Otherwise, when an FTP host is
                ' set, a copy is placed in msUploadDir and the user is told it is waiting for
                ' upload.
                If msAVMMode = "Y" Then
                    Exit Sub
                End If
                If txtFTPHost.Text <> "" Then
                    FileCopy(vToFile, msUploadDir & "\" & vFilename)
                    vErrMsg = _T("已放入Upload區, 等待上傳:", "") & vFilename
                    frmMsg.ShowMsg(vErrMsg, "", False)
                End If
            End If
        End If
        Exit Sub
ErrHandler:
        ErrorProc("cmdSelectImage_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Copies the edited fields into the MENUITEM held in pagItemData.Tag and saves it through
    ''' mCnt. It does nothing when no item has been selected.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim vItem As MENUITEM = pagItemData.Tag
        If vItem Is Nothing Then
            Exit Sub
        End If
        vItem.TypeNo = txtTypeNo.Text
        vItem.ItemNo = txtItemNo.Text
        vItem.ItemName = txtItemName.Text
        vItem.ItemType = txtItemType.Text
        vItem.KPtype = txtKPType.Text
        vItem.CtrlFlag = txtCtrlFlag.Text
        vItem.AvailTime = txtAvailTime.Text
        vItem.AvailQty = txtAvailQty.Text
        vItem.Remark = txtRemark.Text
        vItem.Price1 = txtPrice1.Text
        vItem.Price2 = txtPrice2.Text
        vItem.Price3 = txtPrice3.Text
        vItem.UserID = gUserID
        ' The check box is written to OpenCode as "Y" when checked and as an empty string when
        ' clear.
        If chkOpenCode.Checked = True Then
            vItem.OpenCode = "Y"
        Else
            vItem.OpenCode = ""
        End If

        If vItem IsNot Nothing Then
            vItem.Save(mCnt)
        End If

    End Sub

    Private Sub txtItemCode_TextChanged(sender As Object, e As EventArgs) Handles txtItemCode.TextChanged
        ' Keeps the code box used for images and ItemExt lookups in step with the item code.
        txtItemCodeMPO.Text = txtItemCode.Text
    End Sub

    Private Sub txtItemName_TextChanged(sender As Object, e As EventArgs) Handles txtItemName.TextChanged
        pagItemData.Text = txtItemName.Text
    End Sub

    ''' <summary>
    ''' The button's color was set to the type color by cmdMenuType, so the next page keeps that
    ''' color. The page number moves by one instead of being read from the tag.
    ''' </summary>
    Private Sub btnNextPage_Click(sender As Object, e As EventArgs) Handles btnNextPage.Click
        Dim vButton As Button = sender
        miItemPage += 1
        DispItemByNo(msTypeNo, vButton.BackColor, miItemPage)
    End Sub

    Private Sub btnPrevPage_Click(sender As Object, e As EventArgs) Handles btnPrevPage.Click
        Dim vButton As Button = sender
        miItemPage -= 1
        DispItemByNo(msTypeNo, vButton.BackColor, miItemPage)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, so that the controls exist when initForm uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        initForm()
    End Sub
End Class
