''' <summary>
''' Contracts for a connection that runs SQL text and returns a record set, and for a two-way cursor
''' over that set with field access and text export.
''' </summary>
Public Interface IConnection
	''' <summary>
	''' Both arguments are optional, and the count is passed by reference so an implementation can
	''' hand a value back.
	''' </summary>
	Function Execute(Optional psSQL As String = "", Optional ByRef piRecAffected As Integer = 0) As IRecordSetBase
End Interface

Public Interface IRecordSetBase
	ReadOnly Property EOF() As Boolean
	Function MoveNext() As Boolean
	Function MovePrevious() As Boolean
	Function MoveLast() As Boolean
	Function MoveFirst() As Boolean
	ReadOnly Property FieldCount() As Integer
	ReadOnly Property DataType(ByVal Index As Integer) As FitsDataType
	ReadOnly Property Item(ByVal Index As Integer) As String
	''' <summary>
	''' Fields can be read by position or by name, and either way the value comes back as a string.
	''' </summary>
	ReadOnly Property Item(ByVal FieldName As String) As String
	ReadOnly Property IndexOf(ByVal psFieldName As String) As Integer
	ReadOnly Property IsNull() As Boolean
	Function WriteToFile(ByVal psFileName As String,
	  Optional ByVal psTableName As String = "",
	  Optional ByVal pbAppend As Boolean = False,
	  Optional ByVal pbQuot As Boolean = True,
	  Optional ByVal psSeparator As String = ",") As Boolean
	''' <summary>
	''' Overload of the one above that also takes a text encoding.
	''' </summary>
	Function WriteToFile(ByVal psFileName As String, ByVal pEncoding As System.Text.Encoding,
	  Optional ByVal psTableName As String = "",
	  Optional ByVal pbAppend As Boolean = False,
	  Optional ByVal pbQuot As Boolean = True,
	  Optional ByVal psSeparator As String = ",") As Boolean
	Function WriteToLine(Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As String
	Function WriteToCSV(ByVal psFileName As String,
	  Optional ByVal psTableName As String = "",
	  Optional ByVal pbAppend As Boolean = False) As Boolean
End Interface
