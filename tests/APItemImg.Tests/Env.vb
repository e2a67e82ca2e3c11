Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A working folder for one test: the shipped INI, the three databases made from the scripts,
''' and the program folder's ItemJPG and Upload emptied. Modal windows the program opens while a
''' test runs are answered by its timer: frmMsg is closed (its text kept in Messages), InputBox
''' gets InputText (Nothing cancels), a file dialog gets FileName. A window still open 10 s after
''' it showed (one the timer can't answer, or that its answer left open) is closed, and the test fails.
''' </summary>
Friend Class Env
    Implements IDisposable

    Public Shared ReadOnly Root As String = FindRoot()
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "apitemimg_" & Guid.NewGuid().ToString("N"))
    Public ReadOnly AppDir As String = Application.StartupPath
    Public Messages As New List(Of String)
    Public InputText As String
    Public FileName As String
    Private WithEvents mTimer As New Timer With {.Interval = 100}
    Private mForm As fmAPItemImg
    Private mAnswered As New HashSet(Of Form)
    Private mShown As New Dictionary(Of Form, Date)
    Private mStuck As New List(Of String)
    Private mServers As New List(Of Process)

    Public Sub New(ParamArray pSettings() As String)
        Directory.CreateDirectory(Folder)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "APItemImg.ini"), Path.Combine(Folder, "APItemImg.ini"))
        Sqlite("BKSQL.db", "stubs/db/BKSQL.sql")
        Sqlite("BK35MENU.db", "stubs/db/BK35MENU.sql")
        Sqlite("MenuExt.db", "src/MenuExt.sql")
        For ii As Integer = 0 To pSettings.Length - 1 Step 2
            putIni(Path.Combine(Folder, "APItemImg.ini"), "PARAM", pSettings(ii), pSettings(ii + 1))
        Next
        For Each sDir As String In {"ItemJPG", "Upload"}
            If Directory.Exists(Path.Combine(AppDir, sDir)) Then Directory.Delete(Path.Combine(AppDir, sDir), True)
        Next
        Environment.CurrentDirectory = Folder
        ' Mono's file dialog opens on the Desktop when its initial folder (C:\) is missing.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        mTimer.Start()
    End Sub

    Private Shared Function FindRoot() As String
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(sDir, "stubs"))
            sDir = Path.GetDirectoryName(sDir.TrimEnd("/"c))
        End While
        Return sDir
    End Function

    Public Sub Sqlite(ByVal psFile As String, ByVal psScript As String)
        Dim oInfo As New ProcessStartInfo("sqlite3", Path.Combine(Folder, psFile)) With {
            .RedirectStandardInput = True, .UseShellExecute = False}
        Using oProc As Process = Process.Start(oInfo)
            oProc.StandardInput.Write(File.ReadAllText(Path.Combine(Root, psScript)))
            oProc.StandardInput.Close()
            oProc.WaitForExit()
        End Using
    End Sub

    ' The POS's own settings file C:\BK35\DAT\AP7.ini: under MONO_IOMAP, C:/BK35/DAT/AP7.ini in the folder.
    Public Sub WriteAP7(ByVal psLine As String)
        Directory.CreateDirectory(Path.Combine(Folder, "C:", "BK35", "DAT"))
        File.WriteAllText(Path.Combine(Folder, "C:", "BK35", "DAT", "AP7.ini"), "[PARAM]" & vbLf & psLine & vbLf)
    End Sub

    ' A local FTP server (pyftpdlib) on a free port, user "menu" with password "pw", serving psDir.
    Public Function StartFtp(ByVal psDir As String) As String
        Directory.CreateDirectory(psDir)
        Dim oListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oListener.Start()
        Dim iPort As Integer = CType(oListener.LocalEndpoint, Net.IPEndPoint).Port
        oListener.Stop()
        mServers.Add(Process.Start(New ProcessStartInfo("/usr/bin/python3",
            "-m pyftpdlib -i 127.0.0.1 -p " & iPort & " -u menu -P pw -w -d " & psDir) With {.UseShellExecute = False}))
        For ii As Integer = 1 To 100
            Try
                Using oClient As New Net.Sockets.TcpClient("127.0.0.1", iPort)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return "127.0.0.1:" & iPort
    End Function

    ' Rows of a query on one of the folder's databases, each row's values joined by "|".
    Public Function Query(ByVal psFile As String, ByVal psSQL As String) As List(Of String)
        Dim oCnt As New FitsConnection("Data Source=" & Path.Combine(Folder, psFile))
        Dim oRS As FitsRS = oCnt.Execute(psSQL)
        Dim oRows As New List(Of String)
        While Not oRS.EOF
            oRows.Add(String.Join("|", Enumerable.Range(0, oRS.FieldCount).Select(Function(i) oRS(i))))
            oRS.MoveNext()
        End While
        Return oRows
    End Function

    ' The program's form, shown (its Load clicks the first type).
    Public Function Form() As fmAPItemImg
        mForm = New fmAPItemImg()
        mForm.Show()
        Application.DoEvents()
        Return mForm
    End Function

    ' Clicks a button of the form; a button on a tab page is reached by selecting its page, and
    ' one on a page the program keeps hidden (pagItemData) gets its Click raised.
    Public Shared Sub Click(ByVal pControl As Control)
        Dim oPage As TabPage = TryCast(pControl.Parent, TabPage)
        If oPage IsNot Nothing AndAlso oPage.Parent IsNot Nothing Then CType(oPage.Parent, TabControl).SelectedTab = oPage
        If TypeOf pControl Is Button AndAlso pControl.CanSelect Then
            CType(pControl, Button).PerformClick()
        Else
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pControl, {EventArgs.Empty})
        End If
        Application.DoEvents()
    End Sub

    ' The built program run as a process in the folder, with the sample JPUnicode.txt beside it.
    Public Function RunApp(ParamArray pArgs() As String) As Process
        For Each sFile As String In {"APItemImg.exe", "JPUnicode.txt"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sFile), Path.Combine(Folder, sFile), True)
        Next
        ' As the start command does: Mono's runtime under the program's name, so copies find each other.
        Process.Start("cp", "/usr/bin/mono-sgen " & Path.Combine(Folder, "APItemImg")).WaitForExit()
        Dim oInfo As New ProcessStartInfo(Path.Combine(Folder, "APItemImg"), "APItemImg.exe " & String.Join(" ", pArgs)) With {
            .WorkingDirectory = Folder, .UseShellExecute = False}
        oInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(oInfo)
    End Function

    ' Waits for a line of the program's log that holds psText.
    Public Function WaitLog(ByVal psText As String, Optional ByVal piSeconds As Integer = 30) As Boolean
        Dim dEnd As Date = Now.AddSeconds(piSeconds)
        Dim sLog As String = Path.Combine(Folder, "APItemImg.log")
        While Now < dEnd
            If File.Exists(sLog) AndAlso File.ReadAllText(sLog).Contains(psText) Then Return True
            Threading.Thread.Sleep(200)
        End While
        Return False
    End Function

    ' Clicks the visible window of another process whose name (a control's text) is psName, once it shows.
    Public Shared Sub ClickWindow(ByVal psName As String)
        Dim sScript As String = "for i in $(seq 50); do for w in $(xdotool search --onlyvisible --name .); do " &
            "[ ""$(xdotool getwindowname $w)"" = """ & psName & """ ] && xdotool mousemove --window $w 5 5 click 1 && exit; done; sleep 0.2; done"
        Process.Start(New ProcessStartInfo("bash", "-c '" & sScript & "'") With {.UseShellExecute = False}).WaitForExit()
    End Sub

    ' The rows of an exported JSON file, each a field-to-value map.
    Public Shared Function Json(ByVal psFile As String) As List(Of Dictionary(Of String, Object))
        Dim oRows As Object() = New Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(File.ReadAllText(psFile))
        Return oRows.Cast(Of Dictionary(Of String, Object)).ToList()
    End Function

    Public Shared Sub SaveJpeg(ByVal psFile As String, ByVal piWidth As Integer, ByVal piHeight As Integer)
        Directory.CreateDirectory(Path.GetDirectoryName(psFile))
        Using oBmp As New Bitmap(piWidth, piHeight)
            oBmp.Save(psFile, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    Public Shared Function Types(ByVal f As fmAPItemImg) As List(Of Button)
        Return f.plMenuType.Controls.Cast(Of Button).ToList()
    End Function

    Public Shared Function Items(ByVal f As fmAPItemImg) As List(Of Button)
        Return f.plMenuItem.Controls.Cast(Of Button).ToList()
    End Function

    ' Clicks are queued (BeginInvoke): a window opened by a click inside a Tick would get no Tick.
    Private Sub mTimer_Tick(sender As Object, e As EventArgs) Handles mTimer.Tick
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If oForm Is mForm OrElse Not oForm.Visible Then Continue For
            If Not mShown.ContainsKey(oForm) Then mShown(oForm) = Now
            If Now > mShown(oForm).AddSeconds(10) Then
                mStuck.Add(oForm.Text)
                mShown(oForm) = Date.MaxValue.AddSeconds(-10)
                oForm.BeginInvoke(New Action(AddressOf oForm.Close))
            End If
            If mAnswered.Contains(oForm) Then Continue For
            Dim oButtons = All(oForm).OfType(Of Button)().ToList()
            Dim oAnswer As Button = oButtons.FirstOrDefault(Function(b) {"OK", "Open"}.Contains(b.Text.Replace("&", "")))
            If oAnswer Is Nothing OrElse Not oAnswer.CanSelect Then Continue For
            mAnswered.Add(oForm)
            If TypeOf oForm Is Fits.Dialogs.frmMsg Then
                Messages.Add(oForm.Controls(0).Text)
            ElseIf oAnswer.Text = "Open" Then
                All(oForm).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
            ElseIf InputText Is Nothing Then
                oAnswer = oButtons.First(Function(b) b.Text.Replace("&", "") = "Cancel")
            Else
                All(oForm).OfType(Of TextBox)().First().Text = InputText
            End If
            oForm.BeginInvoke(New Action(AddressOf oAnswer.PerformClick))
        Next
    End Sub

    Private Shared Function All(ByVal pControl As Control) As IEnumerable(Of Control)
        Return pControl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        mServers.ForEach(Sub(p) p.Kill())
        If mForm IsNot Nothing Then mForm.Dispose()
        ' Mono takes the form off the screen when it next handles its messages: a program run next
        ' as a process must not find this form's buttons over its own.
        Application.DoEvents()
        Environment.CurrentDirectory = AppDir
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
        Assert.True(mStuck.Count = 0, "Windows the harness could not answer: " & String.Join(", ", mStuck))
    End Sub
End Class
