Imports System.Diagnostics
Imports Xunit

''' <summary>The program's start, as the README runs it: its own process in a fresh home.</summary>
Public Class StartTests
    Inherits OperatorProgram

    <Fact>
    Public Sub Start_MakesTheDataFoldersFromTheShippedSetAndOpensTheMainWindow()
        ' The program is run beside its shipped files: the working directory is the folder of
        ' UserInterface.exe, which also holds the Catalogs, PredefinedValues and Settings folders
        ' compared below.
        Dim exeFolder As String = IO.Path.GetDirectoryName(Program.Location)
        ' The executable that hosts this test process is given UserInterface.exe as its argument,
        ' so the program runs in a process of its own.
        Dim start As New ProcessStartInfo(Process.GetCurrentProcess().MainModule.FileName, "UserInterface.exe")
        start.WorkingDirectory = exeFolder
        start.UseShellExecute = False
        ' The child gets this test's Home, so DataPath in this process names the folders the child
        ' creates.
        start.EnvironmentVariables("HOME") = Home
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim openStudies As String = DataPath("OpenStudies.xml")

        Using userInterface As Process = Process.Start(start)
            Try
                ' The main window's Load writes the open studies list, after the splash made the folders.
                Dim waited As New Stopwatch
                waited.Start()
                ' Polls every 250 ms for up to 90 seconds, and stops early if the program has
                ' exited, so the assertion that follows fails at once.
                While Not IO.File.Exists(openStudies) AndAlso waited.Elapsed.TotalSeconds < 90 AndAlso Not userInterface.HasExited
                    Threading.Thread.Sleep(250)
                End While
                Assert.True(IO.File.Exists(openStudies), "the main window did not open")
            Finally
                ' The program is killed in Finally, so it never outlives the test, even when the
                ' assertion fails.
                If Not userInterface.HasExited Then userInterface.Kill()
            End Try
        End Using

        ' Only file names are compared, each sorted, so the order in which the folders are listed
        ' does not matter.
        For Each folder As String In {"Catalogs", "PredefinedValues", "Settings"}
            Dim shipped = IO.Directory.GetFiles(IO.Path.Combine(exeFolder, folder)).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
            Dim made = IO.Directory.GetFiles(DataPath(folder)).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
            ' Guards against passing with two empty folders.
            Assert.NotEmpty(shipped)
            Assert.Equal(shipped, made)
        Next
        ' TemporaryFiles has no shipped counterpart, so only its existence is checked.
        Assert.True(IO.Directory.Exists(DataPath("TemporaryFiles")))
    End Sub

End Class
