Imports System.Reflection
Imports System.Resources
Imports PcdWeldetro_ObjectLibrary

''' <summary>
''' Reaches the configurator's Friend globals and private members, and gives each test its own
''' data folder (HOME points the shell32 stand-in at it) with the globals the program's start sets.
''' </summary>
Public MustInherit Class Configurator
    Implements IDisposable

    Protected Shared ReadOnly Program As Assembly = GetType(WeldetroKeyConfig.frmKFieldSetup).Assembly
    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
    Private ReadOnly oldHome As String = System.Environment.GetEnvironmentVariable("HOME")
    Private ReadOnly home As String = IO.Path.Combine(IO.Path.GetTempPath(), "keyconfigsetup-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly forms As New List(Of Form)

    Protected Sub New()
        System.Environment.SetEnvironmentVariable("HOME", home)
        IO.Directory.CreateDirectory(DataPath("Settings"))
        SetGlobal("gRM", New ResourceManager("WeldetroKeyConfig.strings", Program))
        SetGlobal("gLogManager", New LogManager(DataPath("Configurator.log")))
        SetGlobal("gsLanguage", "en-US")
        SetGlobal("gListOfKeyConfigFiles", New collectionKeyConfigFiles)
        Settings.strLastWeldetroConfigFileName = ""
    End Sub

    ''' <summary>The data folder the program uses, with "/" separators.</summary>
    Protected Shared Function DataPath(ByVal name As String) As String
        Return FileManager.GetSystemVisibleDataPath().Replace("\"c, "/"c) & "/" & name
    End Function

    Protected Shared ReadOnly Property Settings As Object
        Get
            Return Program.GetType("WeldetroKeyConfig.My.MySettings").GetProperty("Default", Any).GetValue(Nothing)
        End Get
    End Property

    Protected Shared Function GetGlobal(ByVal name As String) As Object
        Return Program.GetType("WeldetroKeyConfig.modGlobalDeclarations").GetField(name, Any).GetValue(Nothing)
    End Function

    Protected Shared Sub SetGlobal(ByVal name As String, ByVal value As Object)
        Program.GetType("WeldetroKeyConfig.modGlobalDeclarations").GetField(name, Any).SetValue(Nothing, value)
    End Sub

    ''' <summary>Calls a private method of a form, as its own menu and button handlers do.</summary>
    Protected Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Any).Invoke(target, args)
    End Function

    ''' <summary>Reads a private field or a WithEvents control of a form.</summary>
    Protected Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = target.GetType().GetProperty(name, Any)
        If p IsNot Nothing Then Return p.GetValue(target)
        Return target.GetType().GetField(name, Any).GetValue(target)
    End Function

    Protected Shared Function Control(Of T)(ByVal target As Object, ByVal name As String) As T
        Return CType(Member(target, name), T)
    End Function

    Protected Shared Sub SetMember(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Any).SetValue(target, value)
    End Sub

    ''' <summary>Shows a form (its Load runs) and disposes of it after the test without closing it,
    ''' so no close handler brings up the main window.</summary>
    Protected Function Shown(Of T As Form)(ByVal f As T) As T
        forms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In forms
            f.Dispose()
        Next
        CType(GetGlobal("gLogManager"), LogManager).Close()
        System.Environment.SetEnvironmentVariable("HOME", oldHome)
        Try
            IO.Directory.Delete(home, True)
        Catch
        End Try
    End Sub
End Class
