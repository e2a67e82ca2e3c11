Partial Public Class fmAPItemImg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exports the menu as the JSON files for mobile ordering into psPath.
    ''' </summary>
    Private Sub MPO_JSONMenuGen(ByVal psPath As String)
        ' The connection, extension connection string and the BIG5JP and ENG_JP flags passed here
        ' are all set by initForm. The current text of txtHttpImgDir goes to the export, even if
        ' it was never saved.
        Dim vMenuExt As New MenuExt(mCnt, msCntMenuExt, msBIG5JP, msENG_JP)
        vMenuExt.genJSONFile(psPath, txtHttpImgDir.Text)
    End Sub

    ''' <summary>
    ''' The export into psPath, then the message that names the folder.
    ''' </summary>
    Private Sub GenMenuJSON(ByVal psPath As String)
        ' ErrorProc reports the failure under this method's name, and Resume Next then carries on
        ' at the statement after the one that failed.
        On Error GoTo ErrHandler
        Call MPO_JSONMenuGen(psPath)
        ' _T receives the whole text, including the folder path.
        frmMsg.ShowMsg(_T("手機點餐MENU檔轉出:" & psPath, ""), "", False)
        Exit Sub
ErrHandler:
        ErrorProc("GenMenuJSON")
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes into the Upload folder, which cmdSendFTP later sends in full.
    ''' </summary>
    Private Sub cmdGenMenuJSON_Click(sender As Object, e As EventArgs) Handles cmdGenMenuJSON.Click
        GenMenuJSON(msUploadDir)
    End Sub

    ' Shown in AVM mode: the export goes to the AVM machine's folder.
    Private Sub cmdGenJSON_Click(sender As Object, e As EventArgs) Handles cmdGenJSON.Click
        ' msAVMJSONPath is read in initForm only when AVM mode is on.
        GenMenuJSON(msAVMJSONPath)
    End Sub

    ''' <summary>
    ''' Writes a settings text box into APItemImg.ini under the key initForm reads it from.
    ''' </summary>
    Private Sub SaveSetting(ByVal psKey As String, ByVal psValue As String)
        On Error GoTo ErrHandler
        ' The value is stored exactly as typed, without trimming.
        putIni(gINIFile, "PARAM", psKey, psValue)
        lblMsg.Text = _T("設定已寫入:", "") & psKey & "=" & psValue
        Exit Sub
ErrHandler:
        ErrorProc("SaveSetting")
        Resume Next
    End Sub

    Private Sub cmdFTPHost_Click(sender As Object, e As EventArgs) Handles cmdFTPHost.Click
        ' FTPUpload reads the FTP text boxes when it sends, so an edit is used at once; saving
        ' only keeps it for the next start.
        SaveSetting("FTPHost", txtFTPHost.Text)
    End Sub

    Private Sub cmdFTPLoginID_Click(sender As Object, e As EventArgs) Handles cmdFTPLoginID.Click
        SaveSetting("FTPLoginID", txtFTPLoginID.Text)
    End Sub

    Private Sub cmdFTPLoginPWD_Click(sender As Object, e As EventArgs) Handles cmdFTPLoginPWD.Click
        SaveSetting("FTPLoginPWD", txtFTPLoginPWD.Text)
    End Sub

    Private Sub cmdFTPUpDir_Click(sender As Object, e As EventArgs) Handles cmdFTPUpDir.Click
        SaveSetting("FTPUpDir", txtFTPUpDir.Text)
    End Sub

    Private Sub cmdHttpImgDir_Click(sender As Object, e As EventArgs) Handles cmdHttpImgDir.Click
        ' txtHttpImgDir is read-only: the new value is asked for. Cancel or blank keeps the old one.
        Dim vValue As String = Trim(InputBox(_T("網頁圖檔Path", ""), "", txtHttpImgDir.Text))
        If vValue = "" Then
            Exit Sub
        End If
        ' The box is set before saving, so a later export in this session uses the new path.
        txtHttpImgDir.Text = vValue
        SaveSetting("HttpImgDir", vValue)
    End Sub

    ''' <summary>
    ''' True when the item has a code; else the message that asks for one.
    ''' </summary>
    Private Function HasItemCode() As Boolean
        ' Only an empty box is refused; a code of spaces passes.
        If txtItemCodeMPO.Text = "" Then
            frmMsg.ShowMsg(_T("請先設定代碼", ""), "", False)
            Return False
        End If
        Return True
    End Function

    Private Sub cmdOK2_Click(sender As Object, e As EventArgs) Handles cmdOK2.Click
        On Error GoTo ErrHandler
        If Not HasItemCode() Then
            Exit Sub
        End If
        ' An UPDATE that matches no ItemExt row changes nothing, and the message below is shown
        ' either way.
        mfcMenuExt.ExecuteParam("UPDATE ItemExt SET ItemNameENG = ?, ItemNameJP = ?, ItemDscpENG = ?, ItemDscpJP = ? WHERE ItemCode = ?",
                                txtItemNameENG.Text, txtItemNameJP.Text, txtItemDscpENG.Text, txtItemDscpJP.Text, txtItemCodeMPO.Text)
        lblMsg.Text = _T("已寫入:", "") & txtItemCodeMPO.Text
        Exit Sub
ErrHandler:
        ErrorProc("cmdOK2_Click")
        Resume Next
    End Sub

    Private Sub cmdOK3_Click(sender As Object, e As EventArgs) Handles cmdOK3.Click
        On Error GoTo ErrHandler
        ' The type's row is keyed "TYPENO_n", kept in lblTypeName.Tag by cmdMenuType.
        Dim vItemCode As String = lblTypeName.Tag & ""
        ' Tag & "" turns an unset Tag into "", so with no type chosen the click does nothing.
        If vItemCode = "" Then
            Exit Sub
        End If
        ' The type's English and Japanese names go into the description columns of its ItemExt
        ' row.
        mfcMenuExt.ExecuteParam("UPDATE ItemExt SET ItemDscpENG = ?, ItemDscpJP = ? WHERE ItemCode = ?",
                                txtTypeNameENG.Text, txtTypeNameJP.Text, vItemCode)
        lblMsg.Text = _T("已寫入:", "") & lblTypeName.Text
        Exit Sub
ErrHandler:
        ErrorProc("cmdOK3_Click")
        Resume Next
    End Sub

    Private Sub cmdUpdItemEXT_Click(sender As Object, e As EventArgs) Handles cmdUpdItemEXT.Click
        On Error GoTo ErrHandler
        If Not HasItemCode() Then
            Exit Sub
        End If
        ' The check box is stored as 1 when ticked and 0 otherwise.
        mfcMenuExt.ExecuteParam("UPDATE ItemExt SET ItemDscp = ?, DispName = ?, NoMPO = ? WHERE ItemCode = ?",
                                txtItemDscp.Text, txtDispName.Text, If(chkNoMPO.Checked, 1, 0), txtItemCodeMPO.Text)
        lblMsg.Text = _T("已寫入:", "") & txtItemCodeMPO.Text
        Exit Sub
ErrHandler:
        ErrorProc("cmdUpdItemEXT_Click")
        Resume Next
    End Sub

    Private Sub cmdUpdItemCode_Click(sender As Object, e As EventArgs) Handles cmdUpdItemCode.Click
        On Error GoTo ErrHandler
        If Not HasItemCode() Then
            Exit Sub
        End If
        Dim vOldCode As String = txtItemCodeMPO.Text
        Dim vNewCode As String = Trim(InputBox(_T("修改代碼", ""), "", vOldCode))
        ' Cancel gives "" and ends here, as does an unchanged code.
        If vNewCode = "" Or vNewCode = vOldCode Then
            Exit Sub
        End If
        ' The code is changed in three places in order: the ItemExt row, the matching MENUITEM
        ' rows, then the photo file. For example, old "A01" and new "A02" rekey the ItemExt row,
        ' set ItemCode "A02" on items with this type number and name, and rename A01.jpg to
        ' A02.jpg.
        mfcMenuExt.ExecuteParam("UPDATE ItemExt SET ItemCode = ? WHERE ItemCode = ?", vNewCode, vOldCode)
        ' The menu item is matched as CheckAddMenuEXT matches it: type number and item name.
        mCnt.ExecuteParam("UPDATE MENUITEM SET ItemCode = ? WHERE TypeNo = ? AND ItemName = ?",
                          vNewCode, ValFS(txtTypeNo.Text), txtItemName.Text)
        Dim vOldFile As String = msItemJPGDir & "\" & vOldCode & ".jpg"
        ' Without a photo, only the two database changes are made.
        If FileExists(vOldFile) Then
            Rename(vOldFile, msItemJPGDir & "\" & vNewCode & ".jpg")
        End If
        txtItemCode.Text = vNewCode
        lblMsg.Text = _T("代碼已修改:", "") & vOldCode & " -> " & vNewCode
        Exit Sub
ErrHandler:
        ErrorProc("cmdUpdItemCode_Click")
        Resume Next
    End Sub

    Private Sub cmdImg2Upload_Click(sender As Object, e As EventArgs) Handles cmdImg2Upload.Click
        On Error GoTo ErrHandler
        If Not HasItemCode() Then
            Exit Sub
        End If
        ' Photos are named by item code plus ".jpg" in the ItemJPG folder.
        Dim vFilename As String = txtItemCodeMPO.Text & ".jpg"
        Dim vFromFile As String = msItemJPGDir & "\" & vFilename
        If Not FileExists(vFromFile) Then
            frmMsg.ShowMsg(_T("圖檔不存在:", "") & vFromFile, "", False)
            Exit Sub
        End If
        ' A copy is placed in Upload, and cmdSendFTP sends every file there.
        FileCopy(vFromFile, msUploadDir & "\" & vFilename)
        frmMsg.ShowMsg(_T("已放入Upload區, 等待上傳:", "") & vFilename, "", False)
        Exit Sub
ErrHandler:
        ErrorProc("cmdImg2Upload_Click")
        Resume Next
    End Sub

    Private Sub lblTitle_Click(sender As Object, e As EventArgs) Handles lblTitle.Click
        lblMsg.Text = App.Title & " " & App.Version & " " & App.UpdateDate
    End Sub

    Private Sub txtFTPHost_TextChanged(sender As Object, e As EventArgs) Handles txtFTPHost.TextChanged
        ' As initForm sets it: the JSON export button is offered only when no FTP host is set.
        cmdGenMenuJSON.Visible = (txtFTPHost.Text = "")
    End Sub
    ''' <summary>
    ''' Sends one file to ftp://psHost/FTPUpDir/psName with the FTP login; the host may carry a port.
    ''' A failure raises CommException with the reason.
    ''' </summary>
    Private Sub FTPUpload(ByVal psHost As String, ByVal psFile As String, ByVal psName As String)
        ' Trim("/"c) strips leading and trailing slashes, so "/menu/" and "menu" both add the
        ' single segment "menu/". A blank FTPUpDir puts the file in the login's root.
        Dim vUri As String = "ftp://" & psHost & "/"
        If txtFTPUpDir.Text <> "" Then
            vUri = vUri & txtFTPUpDir.Text.Trim("/"c) & "/"
        End If
        Try
            Dim vRequest As Net.FtpWebRequest = CType(Net.WebRequest.Create(vUri & psName), Net.FtpWebRequest)
            vRequest.Method = Net.WebRequestMethods.Ftp.UploadFile
            vRequest.Credentials = New Net.NetworkCredential(txtFTPLoginID.Text, txtFTPLoginPWD.Text)
            ' Binary mode sends the bytes unchanged, which JPG and JSON files need.
            vRequest.UseBinary = True
            ' The whole file is read into memory before the request stream is opened.
            Dim vBytes() As Byte = IO.File.ReadAllBytes(psFile)
            Using vStream As IO.Stream = vRequest.GetRequestStream()
                vStream.Write(vBytes, 0, vBytes.Length)
            End Using
            ' Getting the response finishes the upload; a server refusal surfaces as a
            ' WebException here or when the stream is opened.
            vRequest.GetResponse().Close()
        Catch ex As Net.WebException
            ' When the server answered, its status line is the reason; when there was no FTP
            ' response, the exception's own message is used.
            Dim vResponse As Net.FtpWebResponse = TryCast(ex.Response, Net.FtpWebResponse)
            Throw New CommException(psHost & ": " & If(vResponse Is Nothing, ex.Message, vResponse.StatusDescription))
        End Try
    End Sub

    ''' <summary>
    ''' Sends the files of psDir (but the .BAK backups) to each host; returns how many were sent.
    ''' </summary>
    Private Function FTPSendDir(ByVal psDir As String, ByVal pHosts As List(Of String)) As Integer
        Dim vCount As Integer = 0
        ' Hosts form the outer loop, so the count is files times hosts: 10 sendable files and 2
        ' hosts give 20. The first failure ends the whole run, and files already sent stay sent.
        For Each vHost As String In pHosts
            For Each vFile As String In IO.Directory.GetFiles(psDir)
                ' Backslashes become slashes before GetFileName, which keeps the part after the
                ' last separator.
                Dim vName As String = IO.Path.GetFileName(Replace(vFile, "\", "/"))
                ' The test ignores case, so "menu.bak" is skipped too.
                If Not vName.EndsWith(".BAK", StringComparison.OrdinalIgnoreCase) Then
                    FTPUpload(vHost, vFile, vName)
                    vCount += 1
                End If
            Next
        Next
        Return vCount
    End Function

    Private Sub cmdSendFTP_Click(sender As Object, e As EventArgs) Handles cmdSendFTP.Click
        If txtFTPHost.Text = "" Then
            frmMsg.ShowMsg(_T("請先設定FTP主機", ""), "", False)
            Exit Sub
        End If
        Try
            ' The JSON is exported first so the upload sends a fresh menu together with any photos
            ' that cmdImg2Upload put in Upload.
            Call MPO_JSONMenuGen(msUploadDir)
            Dim vCount As Integer = FTPSendDir(msUploadDir, New List(Of String) From {txtFTPHost.Text})
            lblMsg.Text = _T("已上傳檔案數:", "") & vCount
        Catch ex As CommException
            frmMsg.ShowMsg(_T("FTP傳送失敗:", "") & ex.Message, "", False)
        Catch ex As Exception
            ErrorProc("cmdSendFTP_Click")
        End Try
    End Sub

    Private Sub cmdSendImg_Click(sender As Object, e As EventArgs) Handles cmdSendImg.Click
        ' The photos go to the FTP host, and to the AVM ordering machine when ticked.
        Dim vHosts As New List(Of String)
        ' The whole ItemJPG folder is sent, and the AVM machine is used only when the box is
        ' ticked and AVMIP is set.
        If txtFTPHost.Text <> "" Then
            vHosts.Add(txtFTPHost.Text)
        End If
        If chkSendToAVM.Checked And msAVMIP <> "" Then
            vHosts.Add(msAVMIP)
        End If
        If vHosts.Count = 0 Then
            frmMsg.ShowMsg(_T("請先設定FTP主機", ""), "", False)
            Exit Sub
        End If
        Try
            Dim vCount As Integer = FTPSendDir(msItemJPGDir, vHosts)
            lblMsg.Text = _T("已上傳圖檔數:", "") & vCount
        Catch ex As CommException
            frmMsg.ShowMsg(_T("FTP傳送失敗:", "") & ex.Message, "", False)
        Catch ex As Exception
            ErrorProc("cmdSendImg_Click")
        End Try
    End Sub

    Private Sub cmdUpdateProg_Click(sender As Object, e As EventArgs) Handles cmdUpdateProg.Click
        On Error GoTo ErrHandler
        ' New versions are put in the folder named by UpdatePath; the dates compare as text.
        Dim vUpdatePath As String = getIni("UpdatePath")
        If vUpdatePath = "" Then
            frmMsg.ShowMsg(_T("未設定更新路徑:UpdatePath", ""), "", False)
            Exit Sub
        End If
        ' The new file must have the same name as the running program.
        Dim vNewFile As String = IO.Path.Combine(vUpdatePath, App.EXEName & ".exe")
        If Not FileExists(vNewFile) Then
            frmMsg.ShowMsg(_T("找不到更新檔:", "") & vNewFile, "", False)
            Exit Sub
        End If
        ' An equal or older timestamp counts as up to date.
        If Format(FileDateTime(vNewFile), "yyyy-MM-dd HH:mm:ss") <= App.UpdateDate Then
            frmMsg.ShowMsg(_T("已是最新版本", ""), "", False)
            Exit Sub
        End If
        Dim vExe As String = IO.Path.Combine(App.Path, App.EXEName & ".exe")
        ' The old backup is removed first because Rename fails when the target exists.
        If FileExists(vExe & ".BAK") Then
            Kill(vExe & ".BAK")
        End If
        ' The running program is renamed to .BAK before the new file is copied into its name.
        Rename(vExe, vExe & ".BAK")
        FileCopy(vNewFile, vExe)
        ' End stops the process right after the message, so the new program runs only after a
        ' restart.
        frmMsg.ShowMsg(_T("程式已更新, 請重新啟動", ""), "", False)
        End
ErrHandler:
        ' With no Resume, the method returns after ErrorProc, and no step after the failed one
        ' runs.
        ErrorProc("cmdUpdateProg_Click")
    End Sub
End Class
