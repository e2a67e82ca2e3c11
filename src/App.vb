''' <summary>
''' Starts the program and reports facts about the running executable. Main asks PrevInstance, which
''' counts processes with the assembly's name, and returns before the main form opens if another
''' copy is running. UpdateDate reads the write time of a file named after the assembly, so a
''' renamed executable breaks it.
''' </summary>
Class App
    Shared Sub Main()
        If PrevInstance Then Return
        Application.Run(New fmAPItemImg)
    End Sub

    Shared ReadOnly Property Path() As String
        Get
            Return Application.StartupPath
        End Get
    End Property
    Shared ReadOnly Property EXEName() As String
        Get
            Return My.Application.Info.AssemblyName
        End Get
    End Property

    Shared ReadOnly Property Version() As String
        Get
            Return My.Application.Info.Version.ToString
        End Get
    End Property

    Shared ReadOnly Property Title() As String
        Get
            Return My.Application.Info.Title
        End Get
    End Property

    Shared ReadOnly Property UpdateDate() As String
        Get
            Dim EXEFile As System.IO.FileInfo
            Dim EXEPath As String = Path & "\" & EXEName & ".exe"

            EXEFile = New System.IO.FileInfo(EXEPath)
            Return Format(EXEFile.LastWriteTime, "yyyy-MM-dd HH:mm:ss")
        End Get
    End Property

    Shared ReadOnly Property PrevInstance() As Boolean
        Get
            Dim arProc() As System.Diagnostics.Process

            arProc = System.Diagnostics.Process.GetProcessesByName(EXEName)
            ' The current process is among the matches, so more than one means another copy is
            ' running.
            If arProc.Length > 1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
End Class
