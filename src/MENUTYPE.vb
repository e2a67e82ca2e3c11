''' <summary>
''' One row of the POS's MENUTYPE table, read from the current row of "select * from MENUTYPE".
''' </summary>
Public Class MENUTYPE
    Public TypeNo As String
    Public TypeName As String
    Public Price1Cap As String
    Public Price2Cap As String
    Public Price3Cap As String
    Public Remark As String

    Public Sub New(ByVal pRS As FitsRS)
        TypeNo = pRS("TypeNo")
        TypeName = pRS("TypeName")
        Price1Cap = pRS("Price1Cap")
        Price2Cap = pRS("Price2Cap")
        Price3Cap = pRS("Price3Cap")
        Remark = pRS("Remark")
    End Sub
End Class
