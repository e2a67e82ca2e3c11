' Stand-in for the maker's shared framework (Fits.Base): globals, INI reader and writer, log,
' error reporting, string, colour and image helpers, and FitsCollection.
' DecryptPWD decodes this stand-in's own password encoding: each character's code raised by 3,
' the whole reversed ("1234" is stored as "7654").
Imports System.IO

Namespace Global.Fits.Base

    Public Module FitsGlobal
        Public gINIFile As String = ""
        Public gCntStr As String = ""
        Public gCalendar As String = "yyyy-MM-dd"
        Public gUserID As String = ""
        Public vSQL As String = ""

        Public Sub InitGlobal(ByVal psININame As String, ByVal psPath As String)
            gINIFile = Path.Combine(psPath, psININame)
            gUserID = Environment.UserName
        End Sub

        ' Key of section PARAM in gINIFile.
        Public Function getIni(ByVal psKey As String) As String
            Return getIni(gINIFile, "PARAM", psKey)
        End Function

        Public Function getIni(ByVal psSection As String, ByVal psKey As String) As String
            Return getIni(gINIFile, psSection, psKey)
        End Function

        ' The value of psKey in [psSection] of psFile; "" when absent.
        Public Function getIni(ByVal psFile As String, ByVal psSection As String, ByVal psKey As String) As String
            ' No File.Exists check: under MONO_IOMAP it misses a drive path (C:\...) that reading finds.
            Dim sLines() As String
            Try
                sLines = File.ReadAllLines(psFile)
            Catch ex As IOException
                Return ""
            End Try
            Dim bInSection As Boolean = False
            For Each sLine As String In sLines
                Dim sSection As String = IniSection(sLine)
                If sSection IsNot Nothing Then
                    bInSection = sSection.Equals(psSection, StringComparison.OrdinalIgnoreCase)
                ElseIf bInSection AndAlso IsIniKey(sLine, psKey) Then
                    Return sLine.Substring(sLine.IndexOf("="c) + 1).Trim()
                End If
            Next
            Return ""
        End Function

        ' Writes psKey=psValue into [psSection] of psFile, keeping the file's other lines: in place of
        ' the key's line, else after the section's last line, else in a new section at the end.
        Public Sub putIni(ByVal psFile As String, ByVal psSection As String, ByVal psKey As String, ByVal psValue As String)
            Dim oLines As New List(Of String)
            If File.Exists(psFile) Then oLines.AddRange(File.ReadAllLines(psFile))
            Dim bInSection As Boolean = False
            Dim ixInsert As Integer = -1
            For ii As Integer = 0 To oLines.Count - 1
                Dim sSection As String = IniSection(oLines(ii))
                If sSection IsNot Nothing Then
                    bInSection = sSection.Equals(psSection, StringComparison.OrdinalIgnoreCase)
                    If bInSection Then ixInsert = ii + 1
                ElseIf bInSection AndAlso IsIniKey(oLines(ii), psKey) Then
                    oLines(ii) = psKey & "=" & psValue
                    File.WriteAllLines(psFile, oLines)
                    Return
                ElseIf bInSection AndAlso oLines(ii).Trim() <> "" Then
                    ixInsert = ii + 1
                End If
            Next
            If ixInsert < 0 Then
                oLines.Add("[" & psSection & "]")
                ixInsert = oLines.Count
            End If
            oLines.Insert(ixInsert, psKey & "=" & psValue)
            File.WriteAllLines(psFile, oLines)
        End Sub

        ' The name of a "[section]" line, else Nothing.
        Private Function IniSection(ByVal psLine As String) As String
            psLine = psLine.Trim()
            If psLine.StartsWith("[") AndAlso psLine.EndsWith("]") Then Return psLine.Substring(1, psLine.Length - 2).Trim()
            Return Nothing
        End Function

        ' True when psLine is "psKey=...".
        Private Function IsIniKey(ByVal psLine As String, ByVal psKey As String) As Boolean
            Dim ix As Integer = psLine.IndexOf("="c)
            Return ix > 0 AndAlso psLine.Substring(0, ix).Trim().Equals(psKey, StringComparison.OrdinalIgnoreCase)
        End Function

        ' A dated line appended to the program's log file.
        Public Sub WriteLog(ByVal psMsg As String)
            Try
                Dim sFile As String = Path.Combine(Application.StartupPath, Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".log")
                File.AppendAllText(sFile, Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & psMsg & Environment.NewLine)
            Catch
            End Try
        End Sub

        ' The current error, logged and shown.
        Public Sub ErrorProc(ByVal psProc As String)
            Dim sMsg As String = psProc & ": " & Err.Number & " " & Err.Description
            WriteLog(sMsg)
            Global.Fits.Dialogs.frmMsg.ShowMsg(sMsg, psProc, False)
        End Sub

        ' The current error, logged only.
        Public Sub ErrorSave(ByVal psProc As String, ByVal psMsg As String)
            WriteLog(psProc & ": " & Err.Number & " " & Err.Description & " " & psMsg)
        End Sub

        ' No translation table exists: texts stay as written.
        Public Function _T(ByVal psText As String, ByVal psKey As String) As String
            Return psText
        End Function

        ' Every caption of the form through _T.
        Public Sub initCaption(ByVal pControl As Control)
            pControl.Text = _T(pControl.Text, pControl.Name)
            For Each oChild As Control In pControl.Controls
                initCaption(oChild)
            Next
        End Sub

        Public Function FileExists(ByVal psFile As String) As Boolean
            Return File.Exists(psFile)
        End Function

        Public Function DirExists(ByVal psDir As String) As Boolean
            Return Directory.Exists(psDir)
        End Function

        Public Function ValFS(ByVal pValue As Object) As Double
            Return Val(pValue & "")
        End Function

        Public Function LeftFS(ByVal psText As String, ByVal piLen As Integer) As String
            Return Left(psText & "", piLen)
        End Function

        Public Function RightFS(ByVal psText As String, ByVal piLen As Integer) As String
            Return Right(psText & "", piLen)
        End Function

        ' A number given as text is formatted as a number: FormatFS("5", "000") = "005".
        Public Function FormatFS(ByVal pValue As Object, ByVal psFormat As String) As String
            If IsNumeric(pValue) Then Return Format(CDbl(pValue), psFormat)
            Return Format(pValue, psFormat)
        End Function

        ' A SQL text literal, quotes doubled; pbUnicode gives SQL Server's N'...'.
        Public Function QuotStr(ByVal psText As String, ByVal pbUnicode As Boolean) As String
            Return If(pbUnicode, "N'", "'") & (psText & "").Replace("'", "''") & "'"
        End Function

        ' The code of each character: 5 decimal digits for base 10, else 4 hex digits.
        Public Function HexDump(ByVal psText As String, ByVal piBase As Integer) As String
            Dim sb As New Text.StringBuilder
            For Each c As Char In psText & ""
                If piBase = 10 Then sb.Append(AscW(c).ToString("00000")) Else sb.Append(AscW(c).ToString("X4"))
            Next
            Return sb.ToString()
        End Function

        ' "&H..." colour text (&HBBGGRR, as VB6 writes it) to a Color, else pDefault.
        Public Function TranlateColor(ByVal psText As String, ByVal pDefault As Color, ByVal pbBackColor As Boolean) As Color
            Try
                If LeftFS(psText, 2).ToUpper() = "&H" Then Return ColorTranslator.FromOle(CInt(Val(psText)))
            Catch
            End Try
            Return pDefault
        End Function

        ' A stored password of 4 characters or more, decoded (encoding at the top of this file).
        Public Function DecryptPWD(ByVal psText As String) As String
            Dim sb As New Text.StringBuilder
            For ii As Integer = psText.Length - 1 To 0 Step -1
                sb.Append(ChrW(AscW(psText(ii)) - 3))
            Next
            Return sb.ToString()
        End Function

        ' The image read through a stream, so the file is not locked and keeps its RawFormat.
        Public Function LoadImageFromFile(ByVal psFile As String) As Image
            Return Image.FromStream(New MemoryStream(File.ReadAllBytes(psFile)))
        End Function

        Public Sub DoEvents()
            Application.DoEvents()
        End Sub

        Public Sub Pause(ByVal pdSeconds As Double)
            Dim dEnd As Date = Now.AddSeconds(pdSeconds)
            While Now < dEnd
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
        End Sub
    End Module

    ' Items by index in order, and by key.
    Public Class FitsCollection(Of T)
        Private mKeys As New List(Of String)
        Private mItems As New Dictionary(Of String, T)

        Public ReadOnly Property Count() As Integer
            Get
                Return mKeys.Count
            End Get
        End Property

        Public Function ContainsKey(ByVal psKey As String) As Boolean
            Return mItems.ContainsKey(psKey)
        End Function

        Default Public ReadOnly Property Item(ByVal piIndex As Integer) As T
            Get
                Return mItems(mKeys(piIndex))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal psKey As String) As T
            Get
                Return mItems(psKey)
            End Get
        End Property
    End Class
End Namespace
