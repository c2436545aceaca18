Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports Microsoft.VisualBasic.ApplicationServices
Imports PcdWeldetro_ObjectLibrary
Imports Xunit

' QI_Runtime keeps its state in module globals: its tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' QI_Runtime as the tests drive it. Each test has its own folder with a copy of the example part
''' program and data file (Example/), and the host stand-in has that part program open
''' (PCDLRN_PART_PROGRAM). The program's globals, form members and private procedures are reached
''' by reflection, as they are Friend or Private in the exe.
''' </summary>
Public MustInherit Class Runtime
    Implements IDisposable

    Protected Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
    Protected Shared ReadOnly Program As Assembly = GetType(QI_Runtime.frmMain).Assembly

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "qiruntime-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly PartProgram As String = Path.Combine(Folder, "Part1.prg")
    Protected ReadOnly DataFile As String = Path.Combine(Folder, "Part1.WeldetroData.xml")
    Protected ReadOnly OutFolder As String = Path.Combine(Folder, "out")
    Protected ReadOnly Messages As New List(Of String)
    Protected Window As QI_Runtime.frmMain
    Private ReadOnly oldPartProgram As String = System.Environment.GetEnvironmentVariable("PCDLRN_PART_PROGRAM")
    Private ReadOnly forms As New List(Of Form)
    Private ReadOnly timers As New List(Of Timer)
    Private ReadOnly culture As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
    Private ReadOnly uiCulture As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentUICulture

    Public Sub New()
        Directory.CreateDirectory(Folder)
        For Each name As String In {"Part1.prg", "Part1.WeldetroData.xml"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Example", name), Path.Combine(Folder, name))
        Next
        System.Environment.SetEnvironmentVariable("PCDLRN_PART_PROGRAM", PartProgram)
        ' My.Application describes the entry assembly; in the program that is QI_Runtime itself.
        GetType(ApplicationBase).GetField("m_AssemblyInfo", Any).SetValue(MyApplication, New AssemblyInfo(Program))
        SetGlobal("gRM", New ResourceManager("QI_Runtime.strings", Program))
    End Sub

    Private Shared ReadOnly Property MyApplication As Object
        Get
            Return Program.GetType("QI_Runtime.My.MyProject").GetProperty("Application", Any).GetValue(Nothing)
        End Get
    End Property

    Protected Shared Sub SetGlobal(ByVal name As String, ByVal value As Object)
        Program.GetType("QI_Runtime.modGlobalDeclarations").GetField(name, Any).SetValue(Nothing, value)
    End Sub

    Protected Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        Do
            Dim p As PropertyInfo = t.GetProperty(name, Any Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(target)
            Dim f As FieldInfo = t.GetField(name, Any Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        Loop Until t Is Nothing
        Return Nothing
    End Function

    Protected Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim t As Type = If(TypeOf target Is Type, CType(target, Type), target.GetType())
        Return t.GetMethod(name, Any).Invoke(If(TypeOf target Is Type, Nothing, target), args)
    End Function

    Protected Shared Function [Module](ByVal name As String) As Type
        Return Program.GetType("QI_Runtime." & name)
    End Function

    ''' <summary>The command line the program sees as My.Application.CommandLineArgs.</summary>
    Protected Shared Sub CommandLine(ParamArray args() As String)
        MyApplication.GetType().GetProperty("InternalCommandLine", Any).SetValue(MyApplication, New ReadOnlyCollection(Of String)(args))
    End Sub

    ''' <summary>Changes the data file through part 004's own classes, as the configurator saves it.</summary>
    Protected Sub ChangeData(ByVal change As Action(Of classWeldetroData))
        Dim data As classWeldetroData = classWeldetroData.XmlDeserializeWeldetroData(DataFile)
        change(data)
        data.XMLSerializeWeldetroData(DataFile)
    End Sub

    ''' <summary>
    ''' Starts the program in this process as Main does: attaches to the host, makes the window and
    ''' runs its Load (without showing it) with the given command line.
    ''' </summary>
    Protected Function Start(ParamArray args() As String) As Boolean
        CommandLine(args)
        If Not CBool(Invoke([Module]("modPcdFunction"), "StartPcdmis")) Then Return False
        Window = New QI_Runtime.frmMain()
        forms.Add(Window)
        SetGlobal("MyFormMain", Window)
        Invoke(Window, "OnLoad", EventArgs.Empty)
        Return True
    End Function

    ''' <summary>Starts with the study type and the output folder, then exports as /once does.</summary>
    Protected Sub ExportOnce(ByVal studyType As String)
        Assert.True(Start(DataFile, studyType, OutFolder))
        Invoke(Window, "GenerateWeldetroAsciiFileOffline")
    End Sub

    ''' <summary>The lines of a written file, with the measuring date and time (K0004) left out.</summary>
    Protected Function Lines(ByVal name As String) As String()
        Return File.ReadAllLines(Path.Combine(OutFolder, name)).Select(Function(l) If(l.StartsWith("K0004/"), l.Substring(0, l.IndexOf(" "c)), l)).ToArray()
    End Function

    ''' <summary>Closes every message box the program shows; the texts they showed are collected in Messages.</summary>
    Protected Sub AnswerMessages()
        Dim t As New Timer With {.Interval = 50}
        timers.Add(t)
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                       Messages.Add(CStr(Member(f, "msgbox_text")))
                                       f.DialogResult = DialogResult.OK
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' Runs the action on a thread of its own: a path that ends in Application.Exit leaves a quit
    ''' message in its thread's queue, which would end the next message box or window of that thread.
    ''' </summary>
    Protected Shared Sub OnOwnThread(ByVal action As Action)
        Dim failure As Exception = Nothing
        Dim t As New System.Threading.Thread(Sub()
                                                 Try
                                                     action()
                                                 Catch ex As Exception
                                                     failure = ex
                                                 End Try
                                             End Sub)
        t.Start()
        Assert.True(t.Join(60000), "the program did not return")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Runs QI_Runtime.exe itself, attached to the test's part program.</summary>
    Protected Function RunProgram(ParamArray args() As String) As Process
        Dim info As New ProcessStartInfo("mono", String.Join(" ", {Program.Location}.Concat(args).Select(Function(a) """" & a & """")))
        info.UseShellExecute = False
        info.EnvironmentVariables("PCDLRN_PART_PROGRAM") = PartProgram
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each t As Timer In timers
            t.Dispose()
        Next
        For Each f As Form In forms
            f.Dispose()
        Next
        SetGlobal("MyFormMain", Nothing)
        Invoke([Module]("modPcdFunction"), "ReleasePcdmis")
        Call New PCDLRN.Application().Quit()
        System.Environment.SetEnvironmentVariable("PCDLRN_PART_PROGRAM", oldPartProgram)
        ' The window sets the thread's culture to the program's language.
        System.Threading.Thread.CurrentThread.CurrentCulture = culture
        System.Threading.Thread.CurrentThread.CurrentUICulture = uiCulture
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
