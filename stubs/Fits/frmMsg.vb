' Stand-in for the maker's message dialog (Fits.Dialogs.frmMsg): a modal window with the text
' and an OK button (and Cancel when pbAsk); each message shown is also logged.
Namespace Global.Fits.Dialogs

    Public Class frmMsg
        Inherits Form

        Public Shared Function ShowMsg(ByVal psMsg As String, ByVal psTitle As String, ByVal pbAsk As Boolean) As DialogResult
            WriteLog("frmMsg: " & psMsg)
            Using oForm As New frmMsg
                oForm.Text = psTitle
                oForm.ClientSize = New Size(420, 150)
                oForm.StartPosition = FormStartPosition.CenterScreen
                oForm.FormBorderStyle = FormBorderStyle.FixedDialog
                Dim oLabel As New Label With {.Text = psMsg, .Bounds = New Rectangle(10, 10, 400, 90)}
                Dim oOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(230, 110, 85, 30)}
                oForm.Controls.Add(oLabel)
                oForm.Controls.Add(oOK)
                oForm.AcceptButton = oOK
                If pbAsk Then
                    Dim oCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(325, 110, 85, 30)}
                    oForm.Controls.Add(oCancel)
                    oForm.CancelButton = oCancel
                End If
                Return oForm.ShowDialog()
            End Using
        End Function
    End Class
End Namespace
