' Stand-in for W8MPCL, a library of the program's maker that is not in this repository: only the members that
' frmMain calls. The task scheduler, the lock of the session and the Windows version check belong to the host and
' are plain stand-ins; the licence check always refuses.

Namespace W8MPCL
    Public Class DPI
        ''' <summary>Fits the bar's height to its font at the screen's DPI. The stand-in does the same either way.</summary>
        Public Shared Sub SetBarHeight(bar As DevComponents.DotNetBar.Bar, blnOnLoad As Boolean)
            Using g As Graphics = bar.CreateGraphics()
                bar.Height = CInt(Math.Ceiling(bar.Font.GetHeight(g) + 16 * g.DpiY / 96))
            End Using
        End Sub
    End Class

    Public Class ComboBoxSetting
        ''' <summary>Each string of the list becomes an entry that is its own value.</summary>
        Public Shared Sub AddDataToComboBox(combo As ComboBox, list As ArrayList)
            combo.DataSource = list
        End Sub

        ''' <summary>Selects the entry whose value (or shown text) is strValue, else the one that is strDefault.</summary>
        Public Shared Sub MatchComboBoxValueMemberOrDisplayMember(combo As ComboBox, blnByValue As Boolean, blnByDisplay As Boolean, strValue As String, strDefault As String)
            For Each strWanted As String In {strValue, strDefault}
                For i As Integer = 0 To combo.Items.Count - 1
                    If (blnByValue AndAlso combo.Items(i).ToString() = strWanted) OrElse (blnByDisplay AndAlso combo.GetItemText(combo.Items(i)) = strWanted) Then
                        combo.SelectedIndex = i
                        Return
                    End If
                Next
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Stand-in for Windows' Task Scheduler: the logon tasks are lines (name, program, arguments) of a file in the
    ''' user's local application data, so they outlive the program.
    ''' </summary>
    Public Class TaskScheduler
        Private Shared ReadOnly Property TaskFile As String
            Get
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "TaskScheduler", "LogonTasks.txt")
            End Get
        End Property

        Private Shared Function ReadTasks() As List(Of String())
            If Not IO.File.Exists(TaskFile) Then Return New List(Of String())
            Return IO.File.ReadAllLines(TaskFile).Select(Function(strLine) strLine.Split(ControlChars.Tab)).ToList()
        End Function

        Private Shared Sub WriteTasks(tasks As List(Of String()))
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(TaskFile))
            IO.File.WriteAllLines(TaskFile, tasks.Select(Function(task) String.Join(ControlChars.Tab, task)))
        End Sub

        ''' <summary>Creates (or replaces) the task of that name, run at each logon.</summary>
        Public Shared Function CreateTaskOnLog(strName As String, strProgram As String, strArguments As String) As Boolean
            Dim tasks As List(Of String()) = ReadTasks()
            tasks.RemoveAll(Function(task) task(0) = strName)
            tasks.Add({strName, strProgram, strArguments})
            WriteTasks(tasks)
            Return True
        End Function

        ''' <summary>True when a task runs the program (with these arguments, when blnMatchArguments).</summary>
        Public Shared Function TaskExist(strProgram As String, blnMatchArguments As Boolean, strArguments As String) As Boolean
            Return ReadTasks().Any(Function(task) task(1) = strProgram AndAlso (Not blnMatchArguments OrElse task(2) = strArguments))
        End Function

        ''' <summary>Removes the task of that name; False when there was none.</summary>
        Public Shared Function DeleteTask(strName As String) As Boolean
            Dim tasks As List(Of String()) = ReadTasks()
            If tasks.RemoveAll(Function(task) task(0) = strName) = 0 Then Return False
            WriteTasks(tasks)
            Return True
        End Function
    End Class

    Public Class Shutdown
        ''' <summary>Stand-in: locking the session is the host's; this only says so on standard output.</summary>
        Public Shared Sub LockSystem()
            Console.WriteLine("The session was locked.")
        End Sub
    End Class

    Public Class DetectWindowsVersion
        ''' <summary>Stand-in: passes where the lock-screen API (stubs/WindowsRuntime) is present.</summary>
        Public Shared ReadOnly Property WindowsVersionOK As Boolean
            Get
                Return Type.GetType("Windows.System.UserProfile.LockScreen, WindowsRuntime") IsNot Nothing
            End Get
        End Property
    End Class

    Public Class InstanceRunning
        ''' <summary>
        ''' True when another copy of this program is already running. Under Mono another copy is named after the
        ''' runtime (mono-sgen), so the command lines (/proc) that start the same runtime are searched for the program.
        ''' </summary>
        Public Shared ReadOnly Property InstanceRunning As Boolean
            Get
                Dim current As Process = Process.GetCurrentProcess()
                Dim strProgram As String = IO.Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location)
                Dim strRuntime As String = CommandLine(current.Id).FirstOrDefault()
                Return Process.GetProcessesByName(current.ProcessName).Length > 1 OrElse
                    Process.GetProcesses().Where(Function(p) p.Id <> current.Id).Select(Function(p) CommandLine(p.Id)).Any(
                        Function(args) args.FirstOrDefault() = strRuntime AndAlso args.Any(Function(a) IO.Path.GetFileName(a) = strProgram))
            End Get
        End Property

        Private Shared Function CommandLine(intId As Integer) As String()
            Try
                Return IO.File.ReadAllText("/proc/" & intId & "/cmdline").Split(ControlChars.NullChar)
            Catch ex As Exception
                Return {}
            End Try
        End Function
    End Class

    Public Class RegisterPWDOK
        ''' <summary>Stand-in for the program's licence (registration) check: it always refuses.</summary>
        Public Shared Function RegisteredAndPasswordOK(owner As IWin32Window) As Boolean
            Return False
        End Function
    End Class
End Namespace
