' Stand-in for the measuring host's automation library: the application, its part program list,
' its events and the host state shared by the programs attached to it.
'
' The host "runs" while the environment variable PCDLRN_PART_PROGRAM names its open part program
' (a host started by hand) or once this process has created it (CreateObject). PartPrograms.Open
' sets the variable for this process and the programs it starts afterwards, so those attach to the
' same program (GetObject below). Application.Quit clears it.
'
' Execution: PartProgram.AsyncExecute returns at once; a background thread executes the commands in
' turn (CommandMilliseconds each). Stop pauses before the next command, Continue resumes,
' CancelExecution ends the run. The run's progress lives in a small state file per part program in
' the folder <temp>/pcdlrn-host, so that every attached program, in any process, sees it: the
' ApplicationObjectEvents object of each process polls that file and raises OnObjectExecuted for each
' newly executed command, then OnEndExecution. Application.StatusBar messages travel the same way
' to OnUpdateStatusMessage. A process reports the runs that started after it started, with a second's
' margin (also when it asks for ApplicationEvents while or after such a run goes on), not older ones.
' Events are raised on the thread that first asked for ApplicationEvents when it has a synchronization
' context (a WinForms UI thread), else on a pool thread.
' TerminationType sent with OnEndExecution: 1 when the run completed, 0 when it was cancelled
' (007 frmMain.3 EndMeasurement treats 1 as the normal end and every other value as a cancel).

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading

<Assembly: System.Reflection.AssemblyVersion("1.0.0.0")>

''' <summary>The interface of the application object.</summary>
Public Interface IApplication
    ReadOnly Property VersionString As String
End Interface

''' <summary>The host application.</summary>
<ProgId("PCDLRN.Application")>
<ComVisible(True)>
Public Class Application
    Implements IApplication

    Public Sub New()
        HostState.Start()
    End Sub

    ''' <summary>The part program opened last that is still open, or Nothing.</summary>
    Public ReadOnly Property ActivePartProgram As PartProgram
        Get
            Return HostState.ActiveProgram
        End Get
    End Property

    Public ReadOnly Property PartPrograms As PartPrograms
        Get
            Return New PartPrograms
        End Get
    End Property

    Public ReadOnly Property ApplicationEvents As ApplicationObjectEvents
        Get
            Return HostState.Events
        End Get
    End Property

    Public Property Visible As Boolean
        Get
            Return HostState.Visible
        End Get
        Set(value As Boolean)
            HostState.Visible = value
        End Set
    End Property

    ''' <summary>The stand-in's own version.</summary>
    Public ReadOnly Property VersionString As String Implements IApplication.VersionString
        Get
            Return MajorVersion & "." & MinorVersion
        End Get
    End Property

    Public ReadOnly Property MajorVersion As Integer
        Get
            Return GetType(Application).Assembly.GetName.Version.Major
        End Get
    End Property

    Public ReadOnly Property MinorVersion As Integer
        Get
            Return GetType(Application).Assembly.GetName.Version.Minor
        End Get
    End Property

    ''' <summary>An option of the active part program's "part" line (section "Option"), else the default.</summary>
    Public Function GetRegistryInt(Section As String, Entry As String, DefaultValue As Integer) As Integer
        Dim program As PartProgram = HostState.ActiveProgram
        Dim value As String = Nothing
        If program IsNot Nothing AndAlso String.Equals(Section, "Option", StringComparison.OrdinalIgnoreCase) _
           AndAlso program.File.Header.TryGetValue(Entry, value) Then
            Return Integer.Parse(value.Trim)
        End If
        Return DefaultValue
    End Function

    ''' <summary>The stand-in is ready at once.</summary>
    Public Sub WaitUntilReady(Seconds As Integer)
    End Sub

    ''' <summary>Shows a message in the host's status bar; attached programs get OnUpdateStatusMessage.</summary>
    Public WriteOnly Property StatusBar As String
        Set(value As String)
            HostState.SendStatusMessage(value)
        End Set
    End Property

    Public Sub Quit()
        HostState.Quit()
    End Sub
End Class

''' <summary>The part programs open in the host.</summary>
Public Class PartPrograms
    Friend Sub New()
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return HostState.OpenPrograms.Count
        End Get
    End Property

    ''' <summary>Opens a part program file and makes it the active one of the host.</summary>
    Public Function Open(FileName As String, MachineName As String) As PartProgram
        Return HostState.OpenProgram(FileName)
    End Function

    Public Sub CloseAll()
        HostState.CloseAll()
    End Sub
End Class

''' <summary>The host's events for the programs attached to it.</summary>
Public Class ApplicationObjectEvents
    Public Event OnObjectExecuted(PartProg As PartProgram, Cmd As Command)
    Public Event OnEndExecution(PartProg As PartProgram, TerminationType As Integer)
    Public Event OnUpdateStatusMessage(Msg As String)

    Private Class Seen
        Friend Run As String
        Friend Executed As Integer
        Friend Ended As Boolean
        Friend Message As Integer
    End Class

    Private ReadOnly _context As SynchronizationContext = SynchronizationContext.Current
    Private ReadOnly _seen As New Dictionary(Of String, Seen)
    Private ReadOnly _timer As Timer
    Private ReadOnly _processStart As Long = ProcessStartTicks()
    Private _polling As Integer

    Friend Sub New()
        ' Whatever is in the state files now happened before this object existed.
        Poll(report:=False)
        _timer = New Timer(Sub() Poll(report:=True), Nothing, HostState.PollMilliseconds, HostState.PollMilliseconds)
    End Sub

    Private Sub Poll(report As Boolean)
        If Interlocked.Exchange(_polling, 1) = 1 Then Return
        Try
            For Each program As PartProgram In HostState.OpenPrograms
                Dim state As HostState.RunState = HostState.ReadState(program.FullName)
                Dim seen As Seen = Nothing
                If Not _seen.TryGetValue(program.FullName, seen) Then
                    seen = New Seen With {.Run = state.Run, .Executed = state.Executed, .Ended = state.Ended, .Message = state.MessageNumber}
                    ' A run started after this process started is reported in full (a program started
                    ' together with a run attaches while it goes on); older runs are history.
                    If state.Started >= _processStart Then seen.Run = Nothing
                    _seen(program.FullName) = seen
                    If Not report Then Continue For
                End If
                If state.Run <> seen.Run Then
                    seen.Run = state.Run
                    seen.Executed = 0
                    seen.Ended = False
                End If
                For number As Integer = seen.Executed + 1 To Math.Min(state.Executed, program.Commands.Count)
                    Dim cmd As Command = program.Commands.Item(number)
                    Raise(Sub() RaiseEvent OnObjectExecuted(program, cmd))
                Next
                seen.Executed = Math.Max(seen.Executed, state.Executed)
                If state.Ended AndAlso Not seen.Ended Then
                    seen.Ended = True
                    Dim termination As Integer = state.TerminationType
                    Raise(Sub() RaiseEvent OnEndExecution(program, termination))
                End If
                For Each message As KeyValuePair(Of Integer, String) In state.Messages
                    If message.Key > seen.Message Then
                        Dim text As String = message.Value
                        Raise(Sub() RaiseEvent OnUpdateStatusMessage(text))
                        seen.Message = message.Key
                    End If
                Next
            Next
        Catch ex As Exception
            ' A state file that cannot be read now is read again at the next poll.
        Finally
            Interlocked.Exchange(_polling, 0)
        End Try
    End Sub

    ''' <summary>
    ''' The process's start, a second early: the system gives it in clock ticks, some milliseconds
    ''' off, and a caller that starts this process and then a run at once must see that run.
    ''' </summary>
    Private Shared Function ProcessStartTicks() As Long
        Try
            Return Process.GetCurrentProcess.StartTime.ToUniversalTime.AddSeconds(-1).Ticks
        Catch ex As Exception
            Return DateTime.UtcNow.Ticks
        End Try
    End Function

    Private Sub Raise(action As Action)
        If _context IsNot Nothing Then
            _context.Post(Sub(state) action(), Nothing)
        Else
            action()
        End If
    End Sub
End Class

''' <summary>The host's state: open programs, runs and the state files shared between processes.</summary>
Friend Module HostState
    Friend Const PartProgramVariable As String = "PCDLRN_PART_PROGRAM"
    Friend Const CommandMilliseconds As Integer = 200
    Friend Const PollMilliseconds As Integer = 100
    Private Const KeptMessages As Integer = 20

    Friend Enum RunControl
        Pause
        [Resume]
        Cancel
    End Enum

    Friend Class RunState
        Friend Run As String = ""
        Friend Started As Long
        Friend Executed As Integer
        Friend Ended As Boolean
        Friend TerminationType As Integer
        Friend MessageNumber As Integer
        Friend ReadOnly Messages As New SortedDictionary(Of Integer, String)
    End Class

    Private Class Execution
        Friend Paused As Boolean
        Friend Cancelled As Boolean
    End Class

    Private ReadOnly _lock As New Object
    Private ReadOnly _programs As New List(Of PartProgram)
    Private ReadOnly _executions As New Dictionary(Of String, Execution)
    Private _started As Boolean
    Private _attachedPath As String
    Private _events As ApplicationObjectEvents
    Friend Visible As Boolean = True

    ''' <summary>
    ''' Starts the host in this process. A host started by hand has its part program open: the one
    ''' PCDLRN_PART_PROGRAM names, also when the variable was changed from outside since the last start.
    ''' </summary>
    Friend Sub Start()
        SyncLock _lock
            _started = True
            Dim path As String = Environment.GetEnvironmentVariable(PartProgramVariable)
            If String.IsNullOrEmpty(path) OrElse path = _attachedPath Then Return
            _attachedPath = path
            If Not _programs.Any(Function(p) p.FullName = path) Then _programs.Add(New PartProgram(path))
        End SyncLock
    End Sub

    ''' <summary>The running host for GetObject: started here or by hand (PCDLRN_PART_PROGRAM).</summary>
    Friend Function RunningApplication() As Application
        If Not _started AndAlso String.IsNullOrEmpty(Environment.GetEnvironmentVariable(PartProgramVariable)) Then
            Throw New COMException("Cannot create ActiveX component.", &H800401E3)
        End If
        Return New Application
    End Function

    Friend ReadOnly Property OpenPrograms As List(Of PartProgram)
        Get
            SyncLock _lock
                Return New List(Of PartProgram)(_programs)
            End SyncLock
        End Get
    End Property

    Friend ReadOnly Property ActiveProgram As PartProgram
        Get
            SyncLock _lock
                Return _programs.LastOrDefault
            End SyncLock
        End Get
    End Property

    Friend ReadOnly Property Events As ApplicationObjectEvents
        Get
            SyncLock _lock
                If _events Is Nothing Then _events = New ApplicationObjectEvents
                Return _events
            End SyncLock
        End Get
    End Property

    Friend Function OpenProgram(fileName As String) As PartProgram
        Dim program As New PartProgram(fileName)
        SyncLock _lock
            _programs.RemoveAll(Function(p) p.FullName = fileName)
            _programs.Add(program)
            _attachedPath = fileName
        End SyncLock
        Environment.SetEnvironmentVariable(PartProgramVariable, fileName)
        Return program
    End Function

    Friend Sub CloseProgram(program As PartProgram)
        SyncLock _lock
            _programs.RemoveAll(Function(p) p.FullName = program.FullName)
        End SyncLock
    End Sub

    Friend Sub CloseAll()
        SyncLock _lock
            _programs.Clear()
        End SyncLock
    End Sub

    Friend Sub Quit()
        SyncLock _lock
            _programs.Clear()
            _started = False
            _attachedPath = Nothing
        End SyncLock
        Environment.SetEnvironmentVariable(PartProgramVariable, Nothing)
    End Sub

    Friend Sub SendStatusMessage(message As String)
        Dim program As PartProgram = ActiveProgram
        If program Is Nothing Then Return
        UpdateState(program.FullName,
                    Sub(state)
                        state.MessageNumber += 1
                        state.Messages(state.MessageNumber) = message
                        While state.Messages.Count > KeptMessages
                            state.Messages.Remove(state.Messages.Keys.First)
                        End While
                    End Sub)
    End Sub

    ''' <summary>Runs the program's commands in turn on a background thread.</summary>
    Friend Sub Execute(program As PartProgram)
        Dim execution As New Execution
        SyncLock _lock
            _executions(program.FullName) = execution
        End SyncLock
        Dim run As String = Guid.NewGuid.ToString("N")
        UpdateState(program.FullName,
                    Sub(state)
                        state.Run = run
                        state.Started = DateTime.UtcNow.Ticks
                        state.Executed = 0
                        state.Ended = False
                        state.TerminationType = 0
                    End Sub)
        Dim worker As New Thread(
            Sub()
                Dim completed As Boolean = True
                For number As Integer = 1 To program.Commands.Count
                    While execution.Paused AndAlso Not execution.Cancelled
                        Thread.Sleep(PollMilliseconds)
                    End While
                    If execution.Cancelled Then
                        completed = False
                        Exit For
                    End If
                    Thread.Sleep(CommandMilliseconds)
                    Dim executed As Integer = number
                    UpdateState(program.FullName, Sub(state) state.Executed = executed)
                Next
                If execution.Cancelled Then completed = False
                UpdateState(program.FullName,
                            Sub(state)
                                state.Ended = True
                                state.TerminationType = If(completed, 1, 0)
                            End Sub)
                SyncLock _lock
                    If _executions.ContainsKey(program.FullName) AndAlso _executions(program.FullName) Is execution Then _executions.Remove(program.FullName)
                End SyncLock
            End Sub)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Friend Sub ControlExecution(fullName As String, control As RunControl)
        Dim execution As Execution = Nothing
        SyncLock _lock
            If Not _executions.TryGetValue(fullName, execution) Then Return
        End SyncLock
        Select Case control
            Case RunControl.Pause : execution.Paused = True
            Case RunControl.Resume : execution.Paused = False
            Case RunControl.Cancel : execution.Cancelled = True
        End Select
    End Sub

    Private Function StatePath(fullName As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pcdlrn-host")
        Directory.CreateDirectory(folder)
        Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create
            Dim hash() As Byte = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(fullName))
            Return Path.Combine(folder, BitConverter.ToString(hash).Replace("-", "") & ".state")
        End Using
    End Function

    ''' <summary>The state of the program's last run and its status messages.</summary>
    Friend Function ReadState(fullName As String) As RunState
        Dim file As String = StatePath(fullName)
        If Not IO.File.Exists(file) Then Return New RunState
        Return ParseState(IO.File.ReadAllText(file))
    End Function

    Private Function ParseState(content As String) As RunState
        Dim state As New RunState
        For Each line As String In content.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim equal As Integer = line.IndexOf("="c)
            If equal < 0 Then Continue For
            Dim value As String = line.Substring(equal + 1)
            Select Case line.Substring(0, equal)
                Case "run" : state.Run = value
                Case "started" : state.Started = Long.Parse(value)
                Case "executed" : state.Executed = Integer.Parse(value)
                Case "ended" : state.Ended = (value = "1")
                Case "termination" : state.TerminationType = Integer.Parse(value)
                Case "messages" : state.MessageNumber = Integer.Parse(value)
                Case Else
                    If line.StartsWith("message.") Then state.Messages(Integer.Parse(line.Substring(8, equal - 8))) = value
            End Select
        Next
        Return state
    End Function

    ''' <summary>
    ''' Changes the state file. A lock file (created exclusively) keeps writers of all processes apart;
    ''' the new state replaces the file in one rename, so readers never see half of it.
    ''' </summary>
    Private Sub UpdateState(fullName As String, change As Action(Of RunState))
        Dim file As String = StatePath(fullName)
        Dim lockFile As String = file & ".lock"
        Do
            Try
                Using New FileStream(lockFile, FileMode.CreateNew, FileAccess.Write, FileShare.None)
                End Using
                Exit Do
            Catch ex As IOException
                ' A lock left behind by a process that was ended while writing is dropped.
                Try
                    If DateTime.UtcNow - IO.File.GetLastWriteTimeUtc(lockFile) > TimeSpan.FromSeconds(5) Then IO.File.Delete(lockFile)
                Catch
                End Try
                Thread.Sleep(10)
            End Try
        Loop
        Try
            Dim state As RunState = If(IO.File.Exists(file), ParseState(IO.File.ReadAllText(file)), New RunState)
            change(state)
            Dim content As New System.Text.StringBuilder
            content.Append("run=" & state.Run & vbLf)
            content.Append("started=" & state.Started & vbLf)
            content.Append("executed=" & state.Executed & vbLf)
            content.Append("ended=" & If(state.Ended, "1", "0") & vbLf)
            content.Append("termination=" & state.TerminationType & vbLf)
            content.Append("messages=" & state.MessageNumber & vbLf)
            For Each message As KeyValuePair(Of Integer, String) In state.Messages
                content.Append("message." & message.Key & "=" & message.Value.Replace(vbCr, " ").Replace(vbLf, " ") & vbLf)
            Next
            Dim temporary As String = file & "." & Guid.NewGuid.ToString("N") & ".tmp"
            IO.File.WriteAllText(temporary, content.ToString)
            If IO.File.Exists(file) Then
                IO.File.Replace(temporary, file, Nothing)
            Else
                IO.File.Move(temporary, file)
            End If
        Finally
            IO.File.Delete(lockFile)
        End Try
    End Sub
End Module

Namespace Global
    ''' <summary>
    ''' GetObject for the callers of the stand-in: the running host for class "PCDLRN.Application"
    ''' (with no path or an empty one), everything else to Microsoft.VisualBasic.Interaction.GetObject.
    ''' </summary>
    Public Module PcdlrnGetObject
        Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
            If String.IsNullOrEmpty(PathName) AndAlso String.Equals([Class], "PCDLRN.Application", StringComparison.OrdinalIgnoreCase) Then
                Return PCDLRN.HostState.RunningApplication()
            End If
            Return Microsoft.VisualBasic.Interaction.GetObject(PathName, [Class])
        End Function
    End Module
End Namespace
