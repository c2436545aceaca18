Imports System.Reflection
Imports System.Resources
Imports PcdWeldetro_ObjectLibrary

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the operator program's Friend globals and private members, and gives each test its own
''' data folder (HOME points the shell32 stand-in at it).
''' </summary>
Public MustInherit Class OperatorProgram
    Implements IDisposable

    Protected Shared ReadOnly Program As Assembly = GetType(UserInterface.frmMain).Assembly
    Protected Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
    Private ReadOnly oldHome As String = System.Environment.GetEnvironmentVariable("HOME")
    Protected ReadOnly Home As String = IO.Path.Combine(IO.Path.GetTempPath(), "userinterface-" & Guid.NewGuid().ToString("N"))

    Protected Sub New()
        System.Environment.SetEnvironmentVariable("HOME", Home)
        ' Under the test runner My.Application names the runner, so the table gRM reads is named here.
        SetGlobal("gRM", New ResourceManager("UserInterface.strings", Program))
    End Sub

    ''' <summary>The data folder the programs use, with "/" separators.</summary>
    Protected Shared Function DataPath(ByVal name As String) As String
        Return FileManager.GetSystemVisibleDataPath().Replace("\"c, "/"c) & "/" & name
    End Function

    Protected Shared Function GetGlobal(ByVal name As String) As Object
        Return Program.GetType("UserInterface.modGlobalVariables").GetField(name, Any).GetValue(Nothing)
    End Function

    Protected Shared Sub SetGlobal(ByVal name As String, ByVal value As Object)
        Program.GetType("UserInterface.modGlobalVariables").GetField(name, Any).SetValue(Nothing, value)
    End Sub

    Protected Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Any).Invoke(target, args)
    End Function

    Protected Shared Function Member(Of T)(ByVal target As Object, ByVal name As String) As T
        Return CType(target.GetType().GetField(name, Any).GetValue(target), T)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        System.Environment.SetEnvironmentVariable("HOME", oldHome)
        Try
            IO.Directory.Delete(Home, True)
        Catch ex As IO.IOException
        End Try
    End Sub

End Class
