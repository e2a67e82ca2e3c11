' Stand-in for the maker's shared data framework (Fits.Data): FitsConnection, FitsRS and FitsDB.
' SQL Server and Access can't be had here: a connection string that names a SQLite file
' (no Provider=, a Data Source ending in .db) opens it through Mono.Data.Sqlite; any other
' provider stays closed (IsOpen = False) with a log line.
Imports System.Data
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.Fits.Data

    Public Class FitsConnection
        Private mCnt As SqliteConnection
        Private msCntStr As String
        Private mDBType As Global.APItemImg.DBType = Global.APItemImg.DBType.Unknow

        Public Sub New(ByVal psConnectionString As String)
            msCntStr = psConnectionString
            Dim sFile As String = SqliteFile(psConnectionString)
            If sFile = "" Then
                WriteLog("FitsConnection: provider not available here: " & psConnectionString)
                Exit Sub
            End If
            Try
                mCnt = New SqliteConnection("Data Source=" & sFile & ";FailIfMissing=True")
                mCnt.Open()
                mDBType = Global.APItemImg.DBType.SQLite
            Catch ex As Exception
                WriteLog("FitsConnection: " & ex.Message & ": " & psConnectionString)
                mCnt = Nothing
            End Try
        End Sub

        ' The Data Source of a connection string without a Provider, when it names a .db file.
        Private Shared Function SqliteFile(ByVal psCntStr As String) As String
            If psCntStr Is Nothing OrElse InStr(psCntStr, "Provider=", CompareMethod.Text) > 0 Then Return ""
            For Each sPart As String In psCntStr.Split(";"c)
                Dim ix As Integer = sPart.IndexOf("="c)
                If ix > 0 AndAlso sPart.Substring(0, ix).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Dim sFile As String = sPart.Substring(ix + 1).Trim()
                    If sFile.EndsWith(".db", StringComparison.OrdinalIgnoreCase) Then Return sFile
                End If
            Next
            Return ""
        End Function

        Public ReadOnly Property IsOpen() As Boolean
            Get
                Return mCnt IsNot Nothing AndAlso mCnt.State = ConnectionState.Open
            End Get
        End Property

        Public ReadOnly Property ConnectionString() As String
            Get
                Return msCntStr
            End Get
        End Property

        ' Rows come back in a FitsRS on its first row; other statements set piRecAffected and
        ' give an empty FitsRS. A failing statement raises its error to the caller.
        Public Function Execute(ByVal psSQL As String, Optional ByRef piRecAffected As Integer = 0) As FitsRS
            Return Run(psSQL, Nothing, piRecAffected)
        End Function

        ' The same with values bound to the ? marks of psSQL, in order.
        Public Function ExecuteParam(ByVal psSQL As String, ByVal ParamArray pValues() As Object) As FitsRS
            Return Run(psSQL, pValues, 0)
        End Function

        Private Function Run(ByVal psSQL As String, ByVal pValues() As Object, ByRef piRecAffected As Integer) As FitsRS
            If Not IsOpen Then
                Throw New InvalidOperationException("Connection not open: " & msCntStr)
            End If
            Using oCmd As New SqliteCommand(psSQL, mCnt)
                If pValues IsNot Nothing Then
                    For Each oValue As Object In pValues
                        oCmd.Parameters.Add(New SqliteParameter With {.Value = If(oValue, DBNull.Value)})
                    Next
                End If
                Using oReader As SqliteDataReader = oCmd.ExecuteReader()
                    Dim oRS As New FitsRS(oReader)
                    piRecAffected = oReader.RecordsAffected
                    Return oRS
                End Using
            End Using
        End Function

        Public Function TableExists(ByVal psTableName As String) As Boolean
            Return Not ExecuteParam("select name from sqlite_master where type = 'table' and lower(name) = lower(?)", psTableName).EOF
        End Function

        ' The value of psName in the parameter table PARAM; False for an empty or unknown name.
        Public Function GetParamValue(ByVal psName As String, ByRef psValue As String) As Boolean
            If psName = "" OrElse Not IsOpen OrElse Not TableExists("PARAM") Then Return False
            Dim oRS As FitsRS = ExecuteParam("select ParamValue from PARAM where ParamName = ?", psName)
            If oRS.EOF Then Return False
            psValue = oRS(0)
            Return True
        End Function

        ' Now, as a date literal for this connection's SQL.
        Public Function GetDateString() As String
            Select Case mDBType
                Case Global.APItemImg.DBType.Access
                    Return Format(Now, "#yyyy-MM-dd HH:mm:ss#")
                Case Else
                    Return "'" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "'"
            End Select
        End Function
    End Class

    ' Rows of one statement, read whole; values as String, NULL as "".
    Public Class FitsRS
        Private mNames As New List(Of String)
        Private mRows As New List(Of String())
        Private miRow As Integer

        Friend Sub New(ByVal poReader As IDataReader)
            For ii As Integer = 0 To poReader.FieldCount - 1
                mNames.Add(poReader.GetName(ii))
            Next
            While poReader.FieldCount > 0 AndAlso poReader.Read()
                Dim sRow(poReader.FieldCount - 1) As String
                For ii As Integer = 0 To poReader.FieldCount - 1
                    sRow(ii) = If(poReader.IsDBNull(ii), "", Convert.ToString(poReader.GetValue(ii), Globalization.CultureInfo.InvariantCulture))
                Next
                mRows.Add(sRow)
            End While
        End Sub

        Public ReadOnly Property EOF() As Boolean
            Get
                Return miRow >= mRows.Count
            End Get
        End Property

        Public Function MoveNext() As Boolean
            If miRow < mRows.Count Then miRow += 1
            Return Not EOF
        End Function

        Public ReadOnly Property FieldCount() As Integer
            Get
                Return mNames.Count
            End Get
        End Property

        Public ReadOnly Property FieldName(ByVal piIndex As Integer) As String
            Get
                Return mNames(piIndex)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal piIndex As Integer) As String
            Get
                Return mRows(miRow)(piIndex)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal psFieldName As String) As String
            Get
                Dim ix As Integer = mNames.FindIndex(Function(s) s.Equals(psFieldName, StringComparison.OrdinalIgnoreCase))
                If ix < 0 Then Throw New ArgumentException("No field " & psFieldName)
                Return Item(ix)
            End Get
        End Property
    End Class

    Public Module FitsDB
        Public goFC As FitsConnection

        ' A JSON string literal.
        Public Function QuotJSON(ByVal psText As String) As String
            Dim sb As New Text.StringBuilder("""")
            For Each c As Char In If(psText, "")
                Select Case c
                    Case """"c : sb.Append("\""")
                    Case "\"c : sb.Append("\\")
                    Case ControlChars.Cr : sb.Append("\r")
                    Case ControlChars.Lf : sb.Append("\n")
                    Case ControlChars.Tab : sb.Append("\t")
                    Case Else
                        If AscW(c) < 32 Then sb.Append("\u" & AscW(c).ToString("x4")) Else sb.Append(c)
                End Select
            Next
            Return sb.Append("""").ToString()
        End Function

        ' The rows from the current one on, as a JSON array of objects, into a UTF-8 file.
        Public Function Rst2JSON(ByVal pRS As FitsRS, ByVal psFileName As String) As Boolean
            Dim sb As New Text.StringBuilder("[")
            Do Until pRS.EOF
                If sb.Length > 1 Then sb.Append(",")
                sb.Append("{")
                For ii As Integer = 0 To pRS.FieldCount - 1
                    If ii > 0 Then sb.Append(",")
                    sb.Append(QuotJSON(pRS.FieldName(ii)) & ":" & QuotJSON(Trim(pRS(ii))))
                Next
                sb.Append("}")
                pRS.MoveNext()
            Loop
            File.WriteAllText(psFileName, sb.Append("]").ToString(), Text.Encoding.UTF8)
            Return True
        End Function
    End Module
End Namespace
