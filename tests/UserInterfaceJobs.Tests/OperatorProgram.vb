Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports PcdWeldetro_ObjectLibrary

' One program, one set of globals and one UI thread: the tests run one after another
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the operator program's Friend globals, its settings and its default form instances, and
''' gives each test its own data folder (HOME points the shell32 stand-in at it) filled as the
''' splash screen fills it. Modal windows a job opens are answered through <see cref="WhenShown"/>;
''' any other modal window (a message box) is closed and recorded in <see cref="Messages"/>.
''' </summary>
Public MustInherit Class OperatorProgram
    Implements IDisposable

    Protected Shared ReadOnly Program As Assembly = GetType(UserInterface.frmMain).Assembly
    Protected Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
    Private ReadOnly oldHome As String = Environment.GetEnvironmentVariable("HOME")
    Private ReadOnly oldProgram As String = Environment.GetEnvironmentVariable("PCDLRN_PART_PROGRAM")
    Protected ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "operator-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New List(Of KeyValuePair(Of Type, Action(Of Form)))

    Protected Sub New()
        Environment.SetEnvironmentVariable("HOME", Home)
        Environment.SetEnvironmentVariable("PCDLRN_PART_PROGRAM", Nothing)
        ' My.Application.Info names the program's assembly, as when the program itself runs
        Dim app As Object = Program.GetType("UserInterface.My.MyProject").GetProperty("Application", Any).GetValue(Nothing)
        Dim t As Type = app.GetType()
        While t IsNot Nothing
            For Each f As FieldInfo In t.GetFields(Any)
                If f.FieldType Is GetType(Microsoft.VisualBasic.ApplicationServices.AssemblyInfo) Then f.SetValue(app, New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(Program))
            Next
            t = t.BaseType
        End While
        SetGlobal("gRM", New ResourceManager("UserInterface.strings", Program))
        SetGlobal("gsLanguage", "en-US")
        ' The splash screen's start: data folders filled from the program folder
        Dim splash As Object = Activator.CreateInstance(Program.GetType("UserInterface.frmSplashScreen"))
        Invoke(splash, "InitializeDataDirectories")
        DirectCast(splash, Form).Dispose()
        For Each name As String In {"blnPcdVisible", "blnCopyCadFile", "blnTerminatePCDMIS"}
            SetSetting(name, False)
        Next
        SetSetting("blnCallRuntimeinPP", True)
        For Each name As String In {"sMachineNumber", "strLastPartPrg", "strLastPartPrgPath"}
            SetSetting(name, "")
        Next
        SetGlobal("gMyStudiesList", New CollectionStudies)
        For Each name As String In {"gTotalParts", "gExecutedParts", "gTotalOperators", "gExecutedOperators", "gTotalTrials", "gExecutedTrials", "gTotalRefMeas", "gExecutedRefMeas"}
            SetGlobal(name, 0)
        Next
    End Sub

    ''' <summary>The program folder (where the test run finds the program's shipped data).</summary>
    Protected Shared ReadOnly Property ProgramFolder As String
        Get
            Return Path.GetDirectoryName(Program.Location)
        End Get
    End Property

    ''' <summary>A file or folder in the data folder, with "/" separators.</summary>
    Protected Shared Function DataPath(ByVal name As String) As String
        Return FileManager.GetSystemVisibleDataPath().Replace("\"c, "/"c) & "/" & name
    End Function

    Protected Shared Function GetGlobal(ByVal name As String) As Object
        Return Program.GetType("UserInterface.modGlobalVariables").GetField(name, Any).GetValue(Nothing)
    End Function

    Protected Shared Sub SetGlobal(ByVal name As String, ByVal value As Object)
        Program.GetType("UserInterface.modGlobalVariables").GetField(name, Any).SetValue(Nothing, value)
    End Sub

    Protected Shared Function Setting(ByVal name As String) As Object
        Return Settings.GetType().GetProperty(name, Any).GetValue(Settings)
    End Function

    Protected Shared Sub SetSetting(ByVal name As String, ByVal value As Object)
        Settings.GetType().GetProperty(name, Any).SetValue(Settings, value)
    End Sub

    Private Shared ReadOnly Property Settings As Object
        Get
            Return Program.GetType("UserInterface.My.MySettings").GetProperty("Default", Any).GetValue(Nothing)
        End Get
    End Property

    ''' <summary>The default instance of a form (My.Forms), as the program's own code reaches it.</summary>
    Protected Shared Function DefaultForm(ByVal name As String) As Form
        Dim forms As Object = Program.GetType("UserInterface.My.MyProject").GetProperty("Forms", Any).GetValue(Nothing)
        Return DirectCast(forms.GetType().GetProperty(name, Any).GetValue(forms), Form)
    End Function

    ''' <summary>The main window, shown as the splash screen shows it.</summary>
    Protected ReadOnly Property Main As UserInterface.frmMain
        Get
            Dim f As Form = DefaultForm("frmMain")
            If Not f.Visible Then f.Show() : Application.DoEvents()
            Return DirectCast(f, UserInterface.frmMain)
        End Get
    End Property

    ''' <summary>Calls a private method, as the program's own menu and button handlers do.</summary>
    Protected Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim t As Type = If(TypeOf target Is Type, DirectCast(target, Type), target.GetType())
        Dim m As MethodInfo = t.GetMethod(name, Any)
        Try
            Return m.Invoke(If(TypeOf target Is Type, Nothing, target), args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>Reads a private field or a WithEvents control.</summary>
    Protected Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = target.GetType().GetProperty(name, Any)
        If p IsNot Nothing Then Return p.GetValue(target)
        Return target.GetType().GetField(name, Any).GetValue(target)
    End Function

    ''' <summary>A control of a form, typed.</summary>
    Protected Shared Function Ctl(Of T)(ByVal target As Object, ByVal name As String) As T
        Return DirectCast(Member(target, name), T)
    End Function

    ''' <summary>Clicks a button the way the operator does (its Click handler runs).</summary>
    Protected Shared Sub Click(ByVal target As Object, ByVal button As String)
        Dim b As Button = DirectCast(Member(target, button), Button)
        Invoke(b, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Answers the next modal window of type T while the job runs.</summary>
    Protected Sub WhenShown(Of T As Form)(ByVal answer As Action(Of T))
        answers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) answer(DirectCast(f, T))))
    End Sub

    ''' <summary>Runs a job that may open modal windows, answering them as registered.</summary>
    Protected Sub RunJob(ByVal job As Action)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf AnswerModal
        timer.Start()
        Try
            job()
        Finally
            timer.Stop()
            timer.Dispose()
            answered.Clear()
        End Try
    End Sub

    Private ReadOnly answered As New Dictionary(Of Form, Integer)

    Private Sub AnswerModal(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In answered.Keys.ToList()
            If Not f.Visible OrElse f.IsDisposed Then
                answered.Remove(f)
            ElseIf answered(f) > 20 Then
                ' answered, yet shown again by the toolkit: end its modal loop as its Close would
                f.DialogResult = DialogResult.Cancel
                answered.Remove(f)
            Else
                answered(f) += 1
            End If
        Next
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not f.Modal OrElse answered.ContainsKey(f) Then Continue For
            answered(f) = 0
            Dim i As Integer = answers.FindIndex(Function(a) a.Key Is f.GetType())
            If i >= 0 Then
                Dim answer As Action(Of Form) = answers(i).Value
                answers.RemoveAt(i)
                f.BeginInvoke(New Action(
                    Sub()
                        Try
                            answer(f)
                        Catch ex As Exception
                            Messages.Add(ex.ToString())
                            f.Close()
                        End Try
                    End Sub))
            Else
                Messages.Add(String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)) & f.Text)
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>Pumps messages until the condition holds or the time is up.</summary>
    Protected Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Try
            Invoke(Program.GetType("UserInterface.modPcdFunctions"), "ReleasePCD")
        Catch
        End Try
        Dim forms As Object = Program.GetType("UserInterface.My.MyProject").GetProperty("Forms", Any).GetValue(Nothing)
        For Each name As String In {"frmCatalogValueSelection", "frmSelectPartProgram", "frmSetup", "frmMain"}
            forms.GetType().GetProperty(name, Any).SetValue(forms, Nothing)
        Next
        Environment.SetEnvironmentVariable("HOME", oldHome)
        Environment.SetEnvironmentVariable("PCDLRN_PART_PROGRAM", oldProgram)
        Try
            Directory.Delete(Home, True)
        Catch
        End Try
    End Sub
End Class
