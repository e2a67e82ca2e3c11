''' <summary>
''' Exception that carries only a reason message, handed to ApplicationException.
''' </summary>
Class CommException : Inherits ApplicationException
    Sub New(ByVal Reason As String)
        MyBase.New(Reason)
    End Sub
End Class
