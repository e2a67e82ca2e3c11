''' <summary>
''' One row of the POS's MENUITEM table, read from the current row of "select * from MENUITEM".
''' </summary>
Public Class MENUITEM
    ''' <summary>
    ''' RNo is the row key: Save finds the row by it and never writes it.
    ''' </summary>
    Public RNo As String
    Public TypeNo As String
    Public ItemNo As String
    Public ItemName As String
    Public ItemType As String
    Public KPtype As String
    Public CtrlFlag As String
    Public ItemCode As String
    Public ImgFile As String
    Public Remark As String
    Public AvailTime As String
    Public AvailQty As String
    Public Price1 As String
    Public Price2 As String
    Public Price3 As String
    Public OpenCode As String
    Public UserID As String

    ''' <summary>
    ''' Each field is read from the column of the same name into a String, so prices, quantities and
    ''' flags stay text here.
    ''' </summary>
    Public Sub New(ByVal pRS As FitsRS)
        RNo = pRS("RNo")
        TypeNo = pRS("TypeNo")
        ItemNo = pRS("ItemNo")
        ItemName = pRS("ItemName")
        ItemType = pRS("ItemType")
        KPtype = pRS("KPtype")
        CtrlFlag = pRS("CtrlFlag")
        ItemCode = pRS("ItemCode")
        ImgFile = pRS("ImgFile")
        Remark = pRS("Remark")
        AvailTime = pRS("AvailTime")
        AvailQty = pRS("AvailQty")
        Price1 = pRS("Price1")
        Price2 = pRS("Price2")
        Price3 = pRS("Price3")
        OpenCode = pRS("OpenCode")
        UserID = pRS("UserID")
    End Sub

    ''' <summary>
    ''' Writes the item back to its row, found by RNo.
    ''' </summary>
    Public Sub Save(ByVal pCnt As FitsConnection)
        ' ItemCode and ImgFile are not among the columns written, so Save does not store changes
        ' made to them on this object.
        Dim vSQL As String = "UPDATE MENUITEM SET TypeNo = ?, ItemNo = ?, ItemName = ?, ItemType = ?, KPtype = ?, "
        vSQL = vSQL & "CtrlFlag = ?, AvailTime = ?, AvailQty = ?, Remark = ?, Price1 = ?, Price2 = ?, Price3 = ?, "
        vSQL = vSQL & "OpenCode = ?, UserID = ? WHERE RNo = ?"
        ' The placeholders are positional, so the arguments must follow the SET order exactly,
        ' with RNo last for the WHERE clause.
        pCnt.ExecuteParam(vSQL, TypeNo, ItemNo, ItemName, ItemType, KPtype, CtrlFlag, AvailTime, AvailQty,
                          Remark, Price1, Price2, Price3, OpenCode, UserID, RNo)
    End Sub
End Class
