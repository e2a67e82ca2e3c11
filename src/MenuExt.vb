Imports System.IO
Imports ADODB

Public Class MenuExt
	''' <summary>
	''' Maps the key column of JPUnicode.txt to a one-character replacement string. InitJPCode fills
	''' it and ConvBIG5JP reads it, and ConvBIG5JP leaves text unchanged while the map is empty.
	''' </summary>
	Private mUnicodeMap As New Dictionary(Of String, String)
	''' <summary>
	''' Source of the MenuType, MENUITEM, menunote, TBLINFO and XXCODE queries in genJSONFile.
	''' </summary>
	Private moFC As FitsConnection
	''' <summary>
	''' Opened in the constructor from gCntStr with BKSQL replaced by BK35MENU; genJSONFile reads
	''' ID_USER through it.
	''' </summary>
	Private mCntIDMENU As FitsConnection
	''' <summary>
	''' Connection holding the ItemExt table, which adds descriptions, translations and the NoMPO
	''' flag to the exported menu rows.
	''' </summary>
	Private mfcMenuExt As FitsConnection
	Private msCntMenuExt As String
	Private msBIG5JP As String
	Private msENG_JP As String

	''' <summary>
	''' Keeps one previous copy: an existing name.BAK is deleted and the current file is renamed to
	''' it, so MenuItem.php becomes MenuItem.php.BAK. The delete has to come first because File.Move
	''' fails when the destination exists. Errors are logged and skipped, so the caller goes on to
	''' write the new file.
	''' </summary>
	Private Sub BackupOutFile(psFileName As String)
		On Error GoTo Err_Proc

		Dim sFile As String = psFileName & ".BAK"
		If FileExists(sFile) = True Then
			File.Delete(sFile)
			DoEvents()
		End If
		If FileExists(psFileName) = True Then
			File.Move(psFileName, sFile)
		End If
Err_Exit:
		On Error Resume Next
		Exit Sub
Err_Proc:
		ErrorSave("BackupOutFile", "")
		Resume Next
	End Sub

	''' <summary>
	''' An empty psCntMenuExt falls back to a Jet provider on MenuExt.mdb in the current directory.
	''' A connection that fails to open is only logged, so the object is still built, and
	''' genJSONFile checks mfcMenuExt.IsOpen itself. The code map is loaded only when psBIG5JP is
	''' exactly Y.
	''' </summary>
	Public Sub New(poFC As FitsConnection, psCntMenuExt As String, psBIG5JP As String, psENG_JP As String)
		On Error GoTo Err_Proc

		If psCntMenuExt = "" Then
			msCntMenuExt = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\MenuExt.mdb;Persist Security Info=False"
		Else
			msCntMenuExt = psCntMenuExt
		End If
		mfcMenuExt = New FitsConnection(msCntMenuExt)
		moFC = poFC

		Dim lsIDMENU As String = gCntStr.Replace("BKSQL", "BK35MENU")
		mCntIDMENU = New FitsConnection(lsIDMENU)
		Dim lsMsg As String
		If mCntIDMENU.IsOpen = True Then
			WriteLog("DB connect OK:" & lsIDMENU)
		Else
			lsMsg = "DB連線錯誤::" & lsIDMENU
			WriteLog(lsMsg)
		End If

		msBIG5JP = psBIG5JP
		lsMsg = "BIG5JP=" & msBIG5JP
		WriteLog(lsMsg)
		If msBIG5JP = "Y" Then
			InitJPCode()
		End If
		msENG_JP = psENG_JP
		lsMsg = "ENG_JP=" & msENG_JP
		WriteLog(lsMsg)
Err_Exit:
		On Error Resume Next
		Exit Sub
Err_Proc:
		ErrorProc("MenuExt_New")
		Resume Next
	End Sub

	''' <summary>
	''' Rebuilds mUnicodeMap from JPUnicode.txt in the application folder. Each non-empty line is
	''' split on commas and needs at least three columns. Column two is the key, and the first and
	''' last two characters of column three are read as hex into two bytes, decoded as little-endian
	''' UTF-16, so ABCD gives U+CDAB. A missing file only shows a message and leaves the map empty.
	''' </summary>
	Private Sub InitJPCode()
        On Error GoTo Err_Proc

        Dim lsData As String
        mUnicodeMap.Clear()
        Dim lsFileMap As String = String.Concat(App.Path, "\JPUnicode.txt")
        If Not FileExists(lsFileMap) Then
            Dim lsMsg As String = _T("請安裝日文轉換字碼表", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Return
        End If
        Dim oFSR As StreamReader = New StreamReader(lsFileMap)
        Dim enc As System.Text.UnicodeEncoding = New System.Text.UnicodeEncoding()
        Do While Not oFSR.EndOfStream() = True
            lsData = oFSR.ReadLine
            If lsData = "" Then
                Continue Do
            End If
            Dim sAry() = Split(lsData, ",")
            If UBound(sAry) >= 2 Then
                Dim bDataA(1) As Byte
                bDataA(0) = Convert.ToByte(ValFS("&H" & LeftFS(sAry(2), 2)))
                bDataA(1) = Convert.ToByte(ValFS("&H" & RightFS(sAry(2), 2)))

                Dim str As String = enc.GetString(bDataA)
                ' Dictionary.Add throws on a repeated key, and the handler resumes after this
                ' line, so the first entry for a key is kept and later duplicates are dropped.
                Me.mUnicodeMap.Add(sAry(1), str)
            End If
        Loop
        oFSR.Close()
Err_Exit:
        On Error Resume Next
        Exit Sub
Err_Proc:
        ErrorProc("InitJPCode")
        Resume Next
    End Sub

	''' <summary>
	''' Replaces characters one at a time. The first five characters of HexDump's output for a
	''' character form the lookup key, which has to match the key column of JPUnicode.txt, and
	''' characters without an entry are copied unchanged. An empty map or empty input returns the
	''' input as is.
	''' </summary>
	Private Function ConvBIG5JP(psUniStr As String) As String
		On Error GoTo Err_Proc

		Dim lsOut As String = psUniStr
		If Me.mUnicodeMap.Count = 0 Then
			Return lsOut
		End If
		If psUniStr.Length = 0 Then
			Return lsOut
		End If
		Dim lsTmp As String = ""

		For ii As Integer = 1 To psUniStr.Length()
			Dim lsChar As String = Mid(psUniStr, ii, 1)
			Dim lsData1 As String = HexDump(lsChar, 10)
			Dim lsData As String = Mid(lsData1, 1, 5)
			If Not Me.mUnicodeMap.ContainsKey(lsData) Then
				lsTmp = lsTmp & lsChar
			Else
				lsTmp = lsTmp & Me.mUnicodeMap(lsData)
			End If
		Next
		lsOut = lsTmp
Err_Exit:
		On Error Resume Next
		Return lsOut
Err_Proc:
		ErrorProc("ConvBIG5JP")
		Resume Next
		Return lsOut
	End Function

	''' <summary>
	''' Streams the record set as a JSON array with one object per row, each trimmed field written
	''' through QuotJSON under its column name. The cursor is left at EOF. TypeName and Remark go
	''' through ConvBIG5JP when BIG5JP is Y.
	''' </summary>
	Public Function MenuType2JSON(ByRef pRST As FitsRS, psFileName As String) As Boolean
		On Error GoTo Err_Proc

		Dim lbResult As Boolean = False
		BackupOutFile(psFileName)

		' Encoding.UTF8 makes the writer put a byte order mark at the start of the file.
		Dim oFSW As StreamWriter = New StreamWriter(psFileName, False, System.Text.Encoding.UTF8)
		Dim iRec, ii As Integer
		Dim lsValue, lsTmp, lsTypeNo, lsSQL As String
		Dim oRS As FitsRS
		iRec = 0
		lsSQL = ""

		lsTmp = "["
		oFSW.Write(lsTmp)
		iRec = 0
		Do Until pRST.EOF = True
			' iRec counts the written rows, so only the first object goes out without a leading
			' comma.
			If iRec = 0 Then
				lsTmp = "{"
			Else
				lsTmp = ",{"
			End If
			lsTypeNo = ""
			For ii = 0 To pRST.FieldCount - 1
				If ii = 0 Then
					lsTmp = lsTmp & ""
				Else
					lsTmp = lsTmp & ","
				End If
				lsValue = Trim(pRST.Item(ii))
				Select Case UCase(pRST.FieldName(ii))
					Case "TYPENAME"
						If msBIG5JP = "Y" Then
							lsValue = ConvBIG5JP(lsValue)
						End If
					Case "TYPENO"
						' Kept for the Remark lookup below, so TypeNo has to come before Remark in
						' the column order, as it does in genJSONFile's query; a TypeNo of 12
						' gives the ItemExt key TYPENO_12.
						lsTypeNo = "TYPENO_" & lsValue
					Case "REMARK"
						If msBIG5JP = "Y" Then
							lsValue = ConvBIG5JP(lsValue)
						End If
						If msENG_JP = "Y" Then
							lsSQL = "Select * From ItemExt Where ItemCode = " & QuotStr(lsTypeNo, False)
							oRS = mfcMenuExt.Execute(lsSQL)
							If Not oRS.EOF Then
								' The extra keys go in front of the Remark key and end with a
								' comma, because the Remark pair is appended right after the
								' Select.
								lsTmp = lsTmp & FitsDB.QuotJSON("TypeNameENG") & ":" & FitsDB.QuotJSON(oRS("ItemDscpENG") & "") & ","
								lsTmp = lsTmp & FitsDB.QuotJSON("TypeNameJP") & ":" & FitsDB.QuotJSON(oRS("ItemDscpJP") & "") & ","
							End If
						End If
				End Select
				lsTmp = lsTmp & FitsDB.QuotJSON(pRST.FieldName(ii)) & ":" & FitsDB.QuotJSON(lsValue)
			Next
			iRec = iRec + 1
			lsTmp &= "}"
			oFSW.Write(lsTmp)
			pRST.MoveNext()
		Loop
		lsTmp = "]"
		oFSW.Write(lsTmp)
		lbResult = True
Err_Exit:
		On Error Resume Next
		oFSW.Close()
		Return lbResult
Err_Proc:
		ErrorSave("MenuType2JSON", "")
		Resume Next
		Return lbResult
	End Function
	''' <summary>
	''' Uses the same array layout as MenuType2JSON, with ConvBIG5JP applied to ItemNote and Remark
	''' and no ItemExt lookup.
	''' </summary>
	Public Function MenuNote2JSON(ByRef pRST As FitsRS, psFileName As String) As Boolean
        On Error GoTo Err_Proc

        Dim lbResult As Boolean = False
        BackupOutFile(psFileName)

        Dim oFSW As StreamWriter = New StreamWriter(psFileName, False, System.Text.Encoding.UTF8)
        Dim iRec, ii As Integer
        Dim lsValue, lsTmp As String
        iRec = 0

        lsTmp = "["
        oFSW.Write(lsTmp)
        iRec = 0
        Do Until pRST.EOF = True
            If iRec = 0 Then
                lsTmp = "{"
            Else
                lsTmp = ",{"
            End If
            For ii = 0 To pRST.FieldCount - 1
                If ii = 0 Then
                    lsTmp = lsTmp & ""
                Else
                    lsTmp = lsTmp & ","
                End If
                lsValue = Trim(pRST.Item(ii))
                Select Case UCase(pRST.FieldName(ii))
                    Case "ITEMNOTE"
                        If msBIG5JP = "Y" Then
                            lsValue = ConvBIG5JP(lsValue)
                        End If
                    Case "REMARK"
                        If msBIG5JP = "Y" Then
                            lsValue = ConvBIG5JP(lsValue)
                        End If
                End Select
                lsTmp = lsTmp & FitsDB.QuotJSON(pRST.FieldName(ii)) & ":" & FitsDB.QuotJSON(lsValue)
            Next
            iRec = iRec + 1
            lsTmp &= "}"
            oFSW.Write(lsTmp)
            pRST.MoveNext()
        Loop
        lsTmp = "]"
        oFSW.Write(lsTmp)
        lbResult = True
Err_Exit:
        On Error Resume Next
        oFSW.Close()
        Return lbResult
Err_Proc:
        ErrorSave("MenuNote2JSON", "")
        Resume Next
        Return lbResult
    End Function
    ''' <summary>
    ''' Writes menu items in the same array layout, enriches each row from ItemExt by ItemCode,
    ''' rewrites the image path and drops rows whose ItemExt entry has NoMPO above zero. ItemCode
    ''' must come before ImgFile and Remark in the column order for these steps to see it.
    ''' </summary>
    Public Function MenuItem2JSON(ByRef pRST As FitsRS, psFileName As String, psHttpImgDir As String) As Boolean
        On Error GoTo Err_Proc

        Dim lbResult As Boolean = False
        BackupOutFile(psFileName)

        Dim oFSW As StreamWriter = New StreamWriter(psFileName, False, System.Text.Encoding.UTF8)
        Dim iRec, ii As Integer
        Dim lsValue, lsTmp, lsSQL, lsItemCode, lsRemark As String
        Dim oRS As FitsRS
        iRec = 0
        lsSQL = ""

        lsTmp = "["
        oFSW.Write(lsTmp)
        lsItemCode = ""
        lsRemark = ""
        iRec = 0
        Do Until pRST.EOF = True
            If iRec = 0 Then
                lsTmp = "{"
            Else
                lsTmp = ",{"
            End If
            Dim liNoMPO As Integer
            For ii = 0 To pRST.FieldCount - 1
                If ii = 0 Then
                    ' Cleared at the first field so that an ItemCode from the previous row never
                    ' reaches this row's ImgFile or Remark.
                    lsItemCode = ""
                    lsTmp = lsTmp & ""
                Else
                    lsTmp = lsTmp & ","
                End If
                lsValue = Trim(pRST.Item(ii))
                Select Case UCase(pRST.FieldName(ii))
                    Case "ITEMCODE"
                        lsItemCode = lsValue
                    Case "ITEMNAME"
                        If msBIG5JP = "Y" Then
                            lsValue = ConvBIG5JP(lsValue)
                        End If
                    Case "KPTYPE"
                        GoTo Write_Field
                    Case "IMGFILE"
                        If lsItemCode <> "" Then
                            ' With psHttpImgDir img and ItemCode A01 the value becomes
                            ' img/A01.jpg; without an ItemCode the stored ImgFile is kept.
                            lsValue = psHttpImgDir & "/" & lsItemCode & ".jpg"
                        End If
                    Case "REMARK"
                        If lsItemCode <> "" Then
                            lsSQL = "Select * From ItemExt Where ItemCode = " & QuotStr(lsItemCode, False)
                            oRS = mfcMenuExt.Execute(lsSQL)
                            If Not oRS.EOF Then
                                lsRemark = oRS("ItemDscp") & ""
                                liNoMPO = ValFS(oRS("NoMPO") & "")
                                If liNoMPO > 0 Then
                                    ' Jumps past the write, so the half-built object is discarded
                                    ' and iRec stays the same, which keeps the next written row's
                                    ' leading comma correct.
                                    GoTo Next_Row
                                End If
                                If msENG_JP = "Y" Then
                                    lsTmp = lsTmp & FitsDB.QuotJSON("ItemNameENG") & ":" & FitsDB.QuotJSON(oRS("ItemNameENG") & "") & ","
                                    lsTmp = lsTmp & FitsDB.QuotJSON("ItemNameJP") & ":" & FitsDB.QuotJSON(oRS("ItemNameJP") & "") & ","

                                    lsTmp = lsTmp & FitsDB.QuotJSON("ItemDscpENG") & ":" & FitsDB.QuotJSON(oRS("ItemDscpENG") & "") & ","
                                    lsTmp = lsTmp & FitsDB.QuotJSON("ItemDscpJP") & ":" & FitsDB.QuotJSON(oRS("ItemDscpJP") & "") & ","
                                End If
                            Else
                                lsRemark = ""
                            End If
                            ' A non-empty ItemDscp from ItemExt replaces the stored Remark;
                            ' otherwise the menu's own Remark is written.
                            If lsRemark <> "" Then
                                lsValue = lsRemark
                            End If
                        End If
                End Select
Write_Field:
                lsTmp = lsTmp & FitsDB.QuotJSON(pRST.FieldName(ii)) & ":" & FitsDB.QuotJSON(lsValue)
            Next
            iRec = iRec + 1
            lsTmp &= "}"
            oFSW.Write(lsTmp)
Next_Row:
            pRST.MoveNext()
        Loop
        lsTmp = "]"
        oFSW.Write(lsTmp)
        lbResult = True
Err_Exit:
        On Error Resume Next
        oFSW.Close()
        Return lbResult
Err_Proc:
        ErrorSave("MenuItem2JSON", "")
        Resume Next
        Return lbResult
    End Function

	''' <summary>
	''' Uses the same array layout as the other writers. Here the existing file is deleted rather
	''' than backed up, and genJSONFile runs BackupOutFile on it before calling.
	''' </summary>
	Public Function ID_USER_2JSON(ByRef pRST As FitsRS, psFileName As String) As Boolean
		On Error GoTo Err_Proc

		Dim lbResult As Boolean = False
		If FileExists(psFileName) = True Then
			File.Delete(psFileName)
			DoEvents()
		End If
		Dim oFSW As StreamWriter = New StreamWriter(psFileName, False, System.Text.Encoding.UTF8)
		Dim iRec, ii As Integer
		Dim lsValue, lsTmp As String
		iRec = 0

		lsTmp = "["
		oFSW.Write(lsTmp)
		iRec = 0
		Do Until pRST.EOF = True
			If iRec = 0 Then
				lsTmp = "{"
			Else
				lsTmp = ",{"
			End If
			For ii = 0 To pRST.FieldCount - 1
				If ii = 0 Then
					lsTmp = lsTmp & ""
				Else
					lsTmp = lsTmp & ","
				End If
				lsValue = Trim(pRST.Item(ii))
				Select Case UCase(pRST.FieldName(ii))
					Case "USERPWD"
						' Values of four characters or more go through DecryptPWD first; shorter
						' ones, empty included, are hashed as stored.
						If lsValue.Length >= 4 Then
							lsValue = DecryptPWD(lsValue)
						End If
						' Published as the password's SHA-256 (lower-case hex, as PHP's hash('sha256', ...)), never as plain text.
						lsValue = BitConverter.ToString(Security.Cryptography.SHA256.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(lsValue))).Replace("-", "").ToLower()
				End Select
				lsTmp = lsTmp & FitsDB.QuotJSON(pRST.FieldName(ii)) & ":" & FitsDB.QuotJSON(lsValue)
			Next
			iRec = iRec + 1
			lsTmp &= "}"
			oFSW.Write(lsTmp)
			pRST.MoveNext()
		Loop
		lsTmp = "]"
		oFSW.Write(lsTmp)
		lbResult = True
Err_Exit:
		On Error Resume Next
		oFSW.Close()
		Return lbResult
Err_Proc:
		ErrorSave("ID_USER_2JSON", "")
		Resume Next
		Return lbResult
	End Function

	''' <summary>
	''' Exports the menu, table, code and user data as JSON into .php files under psFilePath. It
	''' returns False at once when the ItemExt database is not open. Otherwise the writers' results
	''' are not checked, so True means the sequence ran to its end. xxCode.php is overwritten
	''' without a backup, and every other file gets one first.
	''' </summary>
	Public Function genJSONFile(psFilePath As String, psHttpImgDir As String) As Boolean
		On Error GoTo Err_Proc

		Dim bResult As Boolean = False
		Dim oRS As FitsRS

		Dim lsMsg As String = ""
		If mfcMenuExt.IsOpen = False Then
			lsMsg = _T("MenuExt資料庫未開啟", "") & ":" & mfcMenuExt.ConnectionString
			WriteLog(lsMsg)
			Return False
		End If

		' Skips type numbers of 900 and above, remarks containing POS or equal to IX, and the two
		' type names given through _T.
		vSQL = "select TypeNo, TypeName, Price1Cap, Price2Cap, Price3Cap, Remark "
		vSQL = vSQL & "from MenuType where TypeNo < 900 "
		vSQL = vSQL & "  and not ( remark like '%POS%' ) "
		vSQL = vSQL & "  and not ( remark = 'IX' ) "
		vSQL = vSQL & " and TypeName <> " & QuotStr(_T("非折扣類", ""), False)
		vSQL = vSQL & " and TypeName <> " & QuotStr(_T("券類", ""), False)
		vSQL = vSQL & "order by TypeNo "
		oRS = moFC.Execute(vSQL)
		MenuType2JSON(oRS, psFilePath & "\" & "MenuType.php")


		' ItemCode is selected ahead of ImgFile and Remark, which MenuItem2JSON relies on.
		vSQL = "select TypeNo, ItemNo, ItemName, ItemType, Price1, Price2, Price3, "
		vSQL = vSQL & "KPtype, CtrlFlag, ItemCode, ImgFile, Remark, AvailTime, OpenCode "
		vSQL = vSQL & " FROM MENUITEM "
		vSQL = vSQL & "where itemno < 900 "
		vSQL = vSQL & "order by typeno, itemno "
		oRS = moFC.Execute(vSQL)
		MenuItem2JSON(oRS, psFilePath & "\" & "MenuItem.php", psHttpImgDir)
		WriteLog("php轉出:" & psFilePath & "\" & "MenuItem.php")

		vSQL = "select Typeno, ListNo, ItemNote, Remark, "
		vSQL = vSQL & " '' as value "
		vSQL = vSQL & "from menunote "
		vSQL = vSQL & "Order By  typeno, listno "
		oRS = moFC.Execute(vSQL)
		MenuNote2JSON(oRS, psFilePath & "\" & "MenuNote.php")

		' TBLINFO is exported only when the table exists in the source database.
		If moFC.TableExists("TblInfo") = True Then
			vSQL = "select AreaNo, TblNo, TblName, "
			vSQL = vSQL & " TblType, TblSeat, Remark "
			vSQL = vSQL & "from TBLINFO "
			vSQL = vSQL & "Order By  AreaNo, TblNo "
			oRS = moFC.Execute(vSQL)
			BackupOutFile(psFilePath & "\" & "TblInfo.php")
			FitsDB.Rst2JSON(oRS, psFilePath & "\" & "TblInfo.php")
		End If

		vSQL = "select CodeType, Code, Dscp, "
		vSQL = vSQL & " ProgCode, DscpE, Remark "
		vSQL = vSQL & "from XXCODE "
		vSQL = vSQL & "Order By  CodeType, Code "
		oRS = moFC.Execute(vSQL)
		FitsDB.Rst2JSON(oRS, psFilePath & "\" & "xxCode.php")

		vSQL = "select UserID, UserName, UserPwd "
		vSQL = vSQL & "from ID_USER "
		vSQL = vSQL & "Order By  GrpID, UserID "
		' User rows come from the BK35MENU connection, not from moFC.
		oRS = mCntIDMENU.Execute(vSQL)
		BackupOutFile(psFilePath & "\" & "ID_USER.php")
		ID_USER_2JSON(oRS, psFilePath & "\" & "ID_USER.php")

		bResult = True
Err_Exit:
		On Error Resume Next
		Return bResult
Err_Proc:
		ErrorSave("genJSONFile", "")
		Resume Next
		Return bResult
	End Function
End Class
