Partial Public Class fmAPItemImg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exports the menu as the JSON files for mobile ordering into psPath.
    ''' </summary>
    Private Sub MPO_JSONMenuGen(ByVal psPath As String)
        Dim vMenuExt As New MenuExt(mCnt, msCntMenuExt, msBIG5JP, msENG_JP)
        vMenuExt.genJSONFile(psPath, txtHttpImgDir.Text)
    End Sub
End Class
