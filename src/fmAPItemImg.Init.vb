' Sets up the item-image form and the tables its menu screens use. initForm reads INI settings,
' opens the main, MENU and extension database connections, sizes and fills the menu-type button
' grid, and prepares folders, FTP fields and mode-dependent controls. When BIG5JP is Y, InitJPCode
' loads a character table into mUnicodeMap, which ConvBIG5JP then uses to rewrite strings one
' character at a time. SetTypeRowCol must run before DispMENUTYPE, because it stores the shared
' filter msMenuTypeSQLWhere and the grid size that becomes miMAXTYPE. Most routines send errors to
' ErrorProc and leave through Err_Exit.
Partial Public Class fmAPItemImg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds mUnicodeMap from JPUnicode.txt beside the executable. The map is cleared first, so
    ''' a missing file leaves it empty, and ConvBIG5JP treats an empty map as no conversion.
    ''' </summary>
    Private Sub InitJPCode()
        On Error GoTo Err_Proc
        mUnicodeMap.Clear()

        Dim sFileName As String
        sFileName = App.Path & "\JPUnicode.txt"
        If (FileExists(sFileName) = False) Then
            Dim sMsg As String
            sMsg = _T("請安裝日文轉換字碼表", "")
            frmMsg.ShowMsg(sMsg, "", False)
            Return
        End If
        Dim sr As New System.IO.StreamReader(sFileName)
        Dim temp As String, units() As String
        Dim uni() As Byte, szBIG5 As String
        Dim oUnicodeEncoding As System.Text.UnicodeEncoding

        '轉換檔內容格式:
        '   鍵:01367 值:邑         
        oUnicodeEncoding = New System.Text.UnicodeEncoding

        Do While Not sr.EndOfStream
            temp = sr.ReadLine
            If (temp = "") Then
                Continue Do
            End If
            ' Column 1 of each line is the lookup key and column 2 holds four hex digits; blank
            ' lines and lines with fewer than three fields are skipped.
            units = Split(temp, ",")
            '(英IT 鍵1:英I 鍵2:3405 值:英   )
            If UBound(units) >= 2 Then
                ReDim uni(1)
                ' The first hex pair becomes the low byte, because UnicodeEncoding reads
                ' little-endian UTF-16. For example, 1234 gives bytes &H12 and &H34, which decode
                ' to the single character U+3412.
                uni(0) = Convert.ToByte(ValFS("&H" & LeftFS(units(2), 2)))
                uni(1) = Convert.ToByte(ValFS("&H" & RightFS(units(2), 2)))
                szBIG5 = oUnicodeEncoding.GetString(uni)
                mUnicodeMap.Add(units(1), szBIG5)
            End If
        Loop
        sr.Close()
' Both the normal path and the error path end here, and Resume Next keeps a failure while closing
' the reader from raising again.
Err_Exit:
        On Error Resume Next
        sr.Close()
        Return
Err_Proc:
        ErrorProc("InitJPCode")
        GoTo Err_Exit
        Resume Next
    End Sub

    '日文顯示轉換
    '傳入之psJP字串 如果在轉換檔中找不到, 就傳出原字串
    Private Function ConvBIG5JP(ByVal psUniStr As String) As String
        ' Each character is turned into a key made of the first five characters of HexDump(char,
        ' 10), so it can be looked up against the key column that InitJPCode loaded. Matching
        ' characters are replaced by the mapped text and all others are copied unchanged. The
        ' return value is set to the input first, so an error partway through returns the original
        ' string.
        On Error GoTo Err_Proc
        Dim i As Integer
        Dim sChar As String
        Dim sOneChar As String
        Dim sUniStr As String

        ConvBIG5JP = psUniStr
        If (mUnicodeMap.Count = 0 OrElse psUniStr.Length = 0) Then
            '沒有設定轉換
            Exit Function
        End If
        sChar = ""
        For i = 1 To psUniStr.Length
            sOneChar = Mid(psUniStr, i, 1)
            '計算uni碼
            sUniStr = HexDump(sOneChar, 10)
            sUniStr = Mid(sUniStr, 1, 5)
            If (mUnicodeMap.ContainsKey(sUniStr) = False) Then
                sChar = sChar & sOneChar
            Else
                sChar = sChar & mUnicodeMap(sUniStr)
            End If
        Next
        ConvBIG5JP = sChar

Err_Exit:
        On Error Resume Next
        Return ConvBIG5JP
Err_Proc:
        ErrorProc("ConvBIG5JP")
        GoTo Err_Exit
        Resume Next
    End Function

    ''' <summary>
    ''' Clicking the first type button shows that type's items on load. Resume Next silently ignores
    ''' an empty button list or a failed click.
    ''' </summary>
    Private Sub fmAPItemImg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        mTypeButtonList(0).PerformClick()
    End Sub

    ''' <summary>
    ''' The order of steps matters here: goFC must be open before SetTypeRowCol queries it, and mCnt
    ''' is set to goFC before DispMENUTYPE uses mCnt. The optional MENU connection (mCntIDMENU) and
    ''' the extension connection (mfcMenuExt) are opened along the way.
    ''' </summary>
    Private Sub initForm()
        Dim iMaxTypeCol As Integer
        Dim iMaxTypeRow As Integer
        Dim sCmdArg As String
        On Error GoTo Err_Proc
        Dim sText As String
        Dim oToolTip As New ToolTip()

        oToolTip.SetToolTip(lblProgID, App.UpdateDate)
        InitGlobal("APItemImg.ini", ".")

        '連線資料庫
        gCntStr = getIni("PARAM", "GCNT")
        goFC = New FitsConnection(gCntStr)
        ' If the main connection fails, the program shows the message and then ends the whole
        ' application with End.
        If goFC.IsOpen Then
            WriteLog("DB connect OK")
        Else
            sText = "DB連線錯誤::" & gCntStr
            frmMsg.ShowMsg(sText, "", False)
            End
        End If

        '14. 商品變更作業: MENU資料庫連線
        If InStr(gCntStr, "BHQ", CompareMethod.Text) > 1 Then
            '內部檔
            sText = gCntStr
            WriteLog(_T("BHQ資料庫", ""))
        Else
            ' When BHQ appears after the first character of the connection string, the MENU
            ' connection reuses it unchanged. Otherwise BKSQL is replaced by BK35MENU. A failed
            ' MENU connection is only logged, not treated as fatal.
            sText = gCntStr.Replace("BKSQL", "BK35MENU")
        End If
        mCntIDMENU = New FitsConnection(sText)
        If mCntIDMENU.IsOpen Then
            WriteLog("DB connect OK")
        Else
            sText = "DB連線錯誤::"
            WriteLog(sText)
        End If

        msBIG5JP = getIni(gINIFile, "PARAM", "BIG5JP")
        sText = "BIG5JP=" & msBIG5JP
        WriteLog(sText)
        If (msBIG5JP = "Y") Then
            Call InitJPCode()
        End If

        sText = getIni(gINIFile, "PARAM", "ImgWidth")
        ' A blank or non-numeric value makes Val return 0. Anything outside 300–1024 falls back to
        ' 640, so 200 becomes 640 and 800 is kept.
        miImgWidth = CInt(Val(sText))
        If (miImgWidth < 300 Or miImgWidth > 1024) Then
            miImgWidth = 640
        End If

        '08. 主選單延伸資料庫MenuExt.mdb
        msCntMenuExt = getIni(gINIFile, "PARAM", "CntMenuExt")
        If (msCntMenuExt = "") Then
            ' This default connection string is used when CntMenuExt is not set in the INI file.
            msCntMenuExt = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\MenuExt.mdb;Persist Security Info=False"
        End If
        mfcMenuExt = New FitsConnection(msCntMenuExt)

        Call initCaption(Me)
        lblProgID.Text = msVERSION_ID
        lblDate.Text = Format(Now, gCalendar)
        lblMode.Text = ""
        mCnt = goFC

        Call SetTypeRowCol(iMaxTypeRow, iMaxTypeCol)
        ' For example, a 3x6 grid gives 18 type buttons. If SetTypeRowCol finds no count row, both
        ' values stay 0 and so miMAXTYPE is 0.
        miMAXTYPE = iMaxTypeRow * iMaxTypeCol
        Call AddButtonToPanel(plMenuType, iMaxTypeRow, iMaxTypeCol, mTypeButtonList)
        Call AddButtonToPanel(plMenuItem, 5, 6, mItemButtonList)
        Call DispMENUTYPE("")

        pag1.TabVisible = False
        pagItemData.TabVisible = False

        ' The extension table is checked for its four language columns before the English tab is
        ' shown.
        Call UpdMenuExtDB()

        '英文版功能
        msENG_JP = getIni("ENG_JP")
        If (msENG_JP = "Y") Then
            pag1.TabVisible = True
        End If

        Call C1SizerLight1.SetAutoResize(Me, True)

        btnPrevPage.Text = _T("上一頁", "")
        btnNextPage.Text = _T("下一頁", "")

        txtFTPHost.Text = getIni("FTPHost")
        txtFTPLoginID.Text = getIni("FTPLoginID")
        txtFTPLoginPWD.Text = getIni("FTPLoginPWD")
        txtFTPUpDir.Text = getIni("FTPUpDir")
        txtHttpImgDir.Text = getIni("HttpImgDir")

        ' An existing SendJPG folder is renamed to ItemJPG only when ItemJPG is absent. The short
        ' pause and DoEvents follow the move before the folders are checked again below.
        If (DirExists(App.Path & "\ItemJPG") = False) Then
            If (DirExists(App.Path & "\SendJPG") = True) Then
                System.IO.Directory.Move(App.Path & "\SendJPG", App.Path & "\ItemJPG")
                Pause(0.5)
                DoEvents()
            End If
        End If

        msAVMIP = getIni("AVMIP")
        If (msAVMIP <> "") Then
            chkSendToAVM.Visible = True
            chkSendToAVM.Checked = True
        End If

        msItemJPGDir = App.Path & "\ItemJPG"
        msUploadDir = App.Path & "\Upload"
        If (DirExists(msItemJPGDir) = False) Then
            MkDir(msItemJPGDir)
        End If
        If (DirExists(msUploadDir) = False) Then
            MkDir(msUploadDir)
        End If

        'AVM模式 :
        '   不顯示MCM設定分頁
        '   點Img轉檔鈕 執行轉出JSON檔
        msAVMMode = getIni("C:\BK35\DAT\AP7.ini", "PARAM", "AVM")
        WriteLog("AVMMode=" & msAVMMode)
        ' In AVM mode the first left tab is hidden and JSON generation replaces the upload button.
        ' This setting is read from a fixed INI path rather than gINIFile.
        If (msAVMMode = "Y") Then
            tabLeft.TabPages(0).TabVisible = False
            cmdGenJSON.Visible = True
            cmdImg2Upload.Visible = False
            chkNoMPO.Visible = False

            msAVMJSONPath = getIni("PARAM", "AVMJSONPath")
            sText = "AVMJSONPath=" & msAVMJSONPath
            WriteLog(sText)
        End If

        ' The menu JSON button is offered only when no FTP host is configured.
        If txtFTPHost.Text = "" Then
            cmdGenMenuJSON.Visible = True
        Else
            cmdGenMenuJSON.Visible = False
        End If

        msTblInfoAreaName = getIni("TblInfoAreaName")
        WriteLog("TblInfoAreaName=" & msTblInfoAreaName)

        Dim sArgs() As String
        sArgs = System.Environment.GetCommandLineArgs()
        Dim ix As Integer
        For ix = 0 To sArgs.Length - 1
            WriteLog("CommandLineArgs=" & sArgs(ix))
        Next

        ' Only the first argument after the executable name is used, and it is upper-cased, so ag
        ' and AG match the same case below.
        If (sArgs.Length > 1) Then
            sCmdArg = UCase(sArgs(1))
        End If

        ' AG:自動圖片轉檔, 
        ' GF:GOLDEN:功能至轉出JSON檔給手機使用
        Select Case sCmdArg
            ' AG and GF run without user interaction: they write the mobile menu JSON into the
            ' Upload folder and then end the program. If the extension database did not open, the
            ' method returns early and leaves the form running.
            Case "AG", "GF"
                sText = _T("MENU自動轉出" & sCmdArg, "")
                WriteLog(sText)
                If (mfcMenuExt.IsOpen = False) Then
                    sText = _T("無法開啟延伸資料庫, 無法作業", "")
                    frmMsg.ShowMsg(sText, "", False)
                    Return
                End If
                Call MPO_JSONMenuGen(msUploadDir)
                sText = _T("手機點餐MENU檔轉出:" & msUploadDir, "")
                frmMsg.ShowMsg(sText, "", False)
                End

        End Select

Err_Exit:
        On Error Resume Next
        Return
Err_Proc:
        ErrorProc("initForm")
        GoTo Err_Exit
        Resume Next
    End Sub

    ''' <summary>
    ''' Probes ItemExt with a query whose condition matches no rows, so it succeeds only if all four
    ''' columns exist. On failure, each column is added in turn, and a failed ALTER is logged as the
    ''' column already existing. Resume Next is active throughout, so errors are checked through
    ''' Err.Number instead of jumping to Err_Proc.
    ''' </summary>
    Private Sub UpdMenuExtDB()
        On Error Resume Next
        Dim rs As FitsRS
        Dim sSQL As String
        Dim sMsg As String
        sSQL = "Select ItemNameENG, ItemNameJP, ItemDscpENG, ItemDscpJP from ItemExt "
        sSQL = sSQL & " Where 1 <> 1 "
        rs = mfcMenuExt.Execute(sSQL, 0)
        If (Err.Number <> 0) Then
            Err.Clear()
            sSQL = "ALTER TABLE ItemExt ADD COLUMN ItemNameENG TEXT(50) NULL "
            mfcMenuExt.Execute(sSQL, 0)
            If (Err.Number = 0) Then
                sMsg = "更新ItemExt: 新增欄位:(ItemNameENG)"
            Else
                sMsg = "更新ItemExt: 欄位已存在:(ItemNameENG)"
            End If
            WriteLog(sMsg)
            Err.Clear()

            sSQL = "ALTER TABLE ItemExt ADD COLUMN ItemNameJP TEXT(50) NULL "
            mfcMenuExt.Execute(sSQL, 0)
            If (Err.Number = 0) Then
                sMsg = "更新ItemExt: 新增欄位:(ItemNameJP)"
            Else
                sMsg = "更新ItemExt: 欄位已存在:(ItemNameJP)"
            End If
            WriteLog(sMsg)
            Err.Clear()

            sSQL = "ALTER TABLE ItemExt ADD COLUMN ItemDscpENG TEXT(200) NULL "
            mfcMenuExt.Execute(sSQL, 0)
            If (Err.Number = 0) Then
                sMsg = "更新ItemExt: 新增欄位:(ItemDscpENG)"
            Else
                sMsg = "更新ItemExt: 欄位已存在:(ItemDscpENG)"
            End If
            WriteLog(sMsg)
            Err.Clear()

            sSQL = "ALTER TABLE ItemExt ADD COLUMN ItemDscpJP TEXT(200) NULL "
            mfcMenuExt.Execute(sSQL, 0)
            If (Err.Number = 0) Then
                sMsg = "更新ItemExt: 新增欄位:(ItemDscpJP)"
            Else
                sMsg = "更新ItemExt: 欄位已存在:(ItemDscpJP)"
            End If
            WriteLog(sMsg)
        End If
        Err.Clear()
Err_Exit:
        On Error Resume Next
        Return
Err_Proc:
        ErrorProc("UpdMenuExtDB")
        GoTo Err_Exit
        Resume Next
    End Sub

    '選單由設定參數決定頁數 (2x6), 某些客戶限為1x4...
    '依據選單類別總數量決定最大位置
    Private Function SetTypeRowCol(ByRef piRows As Integer, ByRef piCols As Integer) As Boolean
        ' Builds msMenuTypeSQLWhere, which keeps TypeNo below 1000 and excludes remarks containing
        ' POS, the remark IX, and two fixed type names. It then counts the matching types and
        ' picks a grid size. Returns False and leaves piRows and piCols untouched when the count
        ' query returns no row.
        On Error GoTo Err_Proc
        Dim rs As FitsRS
        Dim sSQL As String
        Dim ixLimit As Integer
        Dim sMenuID As String

        SetTypeRowCol = False
        sSQL = ""
        sMenuID = ""
        If (goFC.GetParamValue("MenuID", sMenuID) = False) Then
            sMenuID = ""
        Else
            sMenuID = UCase(Trim(sMenuID))
        End If
        sSQL = " WHERE TypeNo < 1000 "
        sSQL = sSQL & "  and not ( remark like '%POS%' ) "
        sSQL = sSQL & "  and not ( remark = 'IX' ) "
        sSQL = sSQL & " and TypeName <> " & QuotStr(_T("非折扣類", ""), False)
        sSQL = sSQL & " and TypeName <> " & QuotStr(_T("券類", ""), False)
        msMenuTypeSQLWhere = sSQL

        sSQL = "SELECT Count(TypeName) as CountType "
        sSQL = sSQL & " FROM MENUTYPE "
        sSQL = sSQL & msMenuTypeSQLWhere
        rs = goFC.Execute(sSQL, 0)
        If (rs.EOF) Then
            Exit Function
        End If
        ixLimit = CInt(rs("CountType"))
        ' The branches are tested in order. For example, 20 types skips the TypeMax and ItemMax
        ' tests if both are at least 20, then passes the test for more than 18 and gets a 4x6 grid
        ' of 24 cells.
        If (ixLimit > TypeMax) Then
            piRows = 5
            piCols = 6
        ElseIf (ixLimit > ItemMax) Then
            piRows = 5
            piCols = 7
        ElseIf (ixLimit > 24) Then
            piRows = 5
            piCols = 6
        ElseIf (ixLimit > 18) Then
            piRows = 4
            piCols = 6
        ElseIf (ixLimit > 12) Then
            piRows = 3
            piCols = 6
        Else
            piRows = 2
            piCols = 6
        End If

        SetTypeRowCol = True
Err_Exit:
        On Error Resume Next
        Return SetTypeRowCol
Err_Proc:
        ErrorProc("SetTypeRow")
        GoTo Err_Exit
        Resume Next
    End Function

    ''' <summary>
    ''' Fills mTypeButtonList in TypeNo order with the types that match msMenuTypeSQLWhere, starting
    ''' from psTypeNo when it is given. When there are more types than miMAXTYPE, the last slot
    ''' becomes a page button whose Tag holds the TypeNo where the next page starts.
    ''' </summary>
    Private Sub DispMENUTYPE(Optional ByVal psTypeNo As String = "")
        Dim i As Integer
        On Error GoTo Err_Proc
        Dim ixCnt, ixLimit As Integer
        Dim rs As FitsRS
        Dim sCountType As String
        Dim vCount As Integer
        Dim sParamValue As String
        Dim sRemark As String
        Dim oButton As Button

        sParamValue = ""
        If (mCnt.GetParamValue("", sParamValue) = False) Then
            sParamValue = ""
        Else
            sParamValue = UCase(Trim(sParamValue))
        End If

        vSQL = "SELECT Count(TypeName) as CountType "
        vSQL = vSQL & "from MenuType "
        vSQL = vSQL & msMenuTypeSQLWhere
        If (psTypeNo <> "") Then
            ' psTypeNo is converted to a whole number before being appended to the query, so 12abc
            ' becomes 12.
            vSQL = vSQL & " and typeno >= " & CStr(CLng(Val(psTypeNo)))
        End If

        rs = mCnt.Execute(vSQL, 0)

        If rs.EOF Then
            Exit Sub
        End If

        sCountType = rs("CountType")
        ixLimit = Convert.ToInt32(ValFS(sCountType))
        ixCnt = 0
        ' ixCnt stays 0 unless the types overflow the grid. For example, with 30 types and 24
        ' buttons, buttons 0–22 show types and button 23 carries the 24th type's TypeNo.
        If (ixLimit > miMAXTYPE) Then
            ixCnt = miMAXTYPE
        End If

        vSQL = "SELECT TypeNo, TypeName, Remark FROM MENUTYPE"
        vSQL = vSQL & msMenuTypeSQLWhere
        If (psTypeNo <> "") Then
            vSQL = vSQL & " and typeno >= " & CStr(CLng(Val(psTypeNo)))
        End If
        vSQL = vSQL & " ORDER By TypeNo"

        rs = mCnt.Execute(vSQL, 0)
        vCount = -1
        While (rs.EOF = False)
            vCount += 1
            If (vCount >= ixLimit) Then
                Exit While
            End If
            oButton = mTypeButtonList(vCount)
            ' The page button gets the same label as btnNextPage. The jump to Err_Exit skips the
            ' hiding loop, which is safe here because every slot is already filled.
            If (ixCnt > 0 And (vCount + 1) = ixCnt) Then
                oButton.Tag = rs("TypeNo")
                oButton.Text = _T("下一頁", "")
                GoTo Err_Exit
            End If
            oButton.Tag = rs("TypeNo")
            oButton.Text = rs("TypeName")
            oButton.Visible = True
            sRemark = rs("Remark")
            ' A Remark starting with "&H" is treated as a button colour, with Cyan passed as the
            ' fallback; other types get the type buttons' own yellow back.
            If (LeftFS(sRemark, 2) = "&H") Then
                oButton.BackColor = TranlateColor(sRemark, Color.Cyan, True)
            Else
                oButton.BackColor = Color.Yellow
            End If
            rs.MoveNext()
        End While
        ' Leftover buttons are cleared and hidden. On a page reached through psTypeNo, the very
        ' last button is kept as a page button with Tag 0 instead.
        For i = vCount + 1 To mTypeButtonList.Count - 1
            oButton = mTypeButtonList(i)
            If (psTypeNo <> "" And i = mTypeButtonList.Count - 1) Then
                oButton.Text = _T("下一頁", "")
                oButton.Tag = "0"
            Else
                oButton.Text = ""
                oButton.Visible = False
            End If
        Next

Err_Exit:
        On Error Resume Next
        Return
Err_Proc:
        ErrorProc("DispMENUTYPE")
        GoTo Err_Exit
        Resume Next
    End Sub
End Class
