Partial Public Class fmAPItemImg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exports the menu as the JSON files for mobile ordering into psPath.
    ''' </summary>
    Private Sub MPO_JSONMenuGen(ByVal psPath As String)
        Dim vMenuExt As New MenuExt(mCnt, msCntMenuExt, msBIG5JP, msENG_JP)
        vMenuExt.genJSONFile(psPath, txtHttpImgDir.Text)
    End Sub

    Private Sub cmdGenMenuJSON_Click(sender As Object, e As EventArgs) Handles cmdGenMenuJSON.Click
        On Error GoTo ErrHandler
        Call MPO_JSONMenuGen(msUploadDir)
        frmMsg.ShowMsg(_T("手機點餐MENU檔轉出:" & msUploadDir, ""), "", False)
        Exit Sub
ErrHandler:
        ErrorProc("cmdGenMenuJSON_Click")
        Resume Next
    End Sub

    Private Sub cmdGenJSON_Click(sender As Object, e As EventArgs) Handles cmdGenJSON.Click
        On Error GoTo ErrHandler
        Call MPO_JSONMenuGen(msAVMJSONPath)
        frmMsg.ShowMsg(_T("手機點餐MENU檔轉出:" & msAVMJSONPath, ""), "", False)
        Exit Sub
ErrHandler:
        ErrorProc("cmdGenJSON_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes a settings text box into APItemImg.ini under the key initForm reads it from.
    ''' </summary>
    Private Sub SaveSetting(ByVal psKey As String, ByVal psValue As String)
        On Error GoTo ErrHandler
        putIni(gINIFile, "PARAM", psKey, psValue)
        lblMsg.Text = _T("設定已寫入:", "") & psKey & "=" & psValue
        Exit Sub
ErrHandler:
        ErrorProc("SaveSetting")
        Resume Next
    End Sub

    Private Sub cmdFTPHost_Click(sender As Object, e As EventArgs) Handles cmdFTPHost.Click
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
        txtHttpImgDir.Text = vValue
        SaveSetting("HttpImgDir", vValue)
    End Sub

    ''' <summary>
    ''' True when the item has a code; else the message that asks for one.
    ''' </summary>
    Private Function HasItemCode() As Boolean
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
        If vItemCode = "" Then
            Exit Sub
        End If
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
        If vNewCode = "" Or vNewCode = vOldCode Then
            Exit Sub
        End If
        mfcMenuExt.ExecuteParam("UPDATE ItemExt SET ItemCode = ? WHERE ItemCode = ?", vNewCode, vOldCode)
        ' The menu item is matched as CheckAddMenuEXT matches it: type number and item name.
        mCnt.ExecuteParam("UPDATE MENUITEM SET ItemCode = ? WHERE TypeNo = ? AND ItemName = ?",
                          vNewCode, ValFS(txtTypeNo.Text), txtItemName.Text)
        Dim vOldFile As String = msItemJPGDir & "\" & vOldCode & ".jpg"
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
        Dim vFilename As String = txtItemCodeMPO.Text & ".jpg"
        Dim vFromFile As String = msItemJPGDir & "\" & vFilename
        If Not FileExists(vFromFile) Then
            frmMsg.ShowMsg(_T("圖檔不存在:", "") & vFromFile, "", False)
            Exit Sub
        End If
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
End Class
