Imports System.IO
Imports Xunit

''' <summary>
''' The jobs of QI_Runtime: export once, export from the window, export at the end of a run, and the
''' refusals of a start it cannot serve.
''' </summary>
Public Class JobTests
    Inherits Runtime

    ''' <summary>What the example part program and data file give (K0004, the date, left out).</summary>
    Public Shared ReadOnly ExampleLines As String() = {
        "K0100 5", "K1001 4711", "K1002 BRACKET", "K1004 B",
        "K2001/1 1", "K2002/1 Bore X", "K2101/1 10",
        "K2001/2 2", "K2002/2 Diameter", "K2101/2 25",
        "K2001/3 3", "K2002/3 Position",
        "K2001/4 4", "K2002/4 Temperature", "K2101/4 20",
        "K2001/5 5", "K2002/5 Plane Z", "K2101/5 5",
        "K0001/1 10.020", "K0002/1 0", "K0004/1",
        "K0001/2 25.013", "K0002/2 0", "K0004/2",
        "K0001/3 0.050", "K0002/3 0", "K0004/3",
        "K0001/4 20.500", "K0002/4 0", "K0004/4",
        "K0001/5 4.900", "K0002/5 255", "K0004/5"}

    ''' <summary>
    ''' A run with /once must exit on its own within 60 seconds, with exit code 0.
    ''' </summary>
    <Fact>
    Public Sub ExportOnceWritesTheSnapshotAndTheMeasuredValuesThenExits()
        Using p As Process = RunProgram(DataFile, "Type1", OutFolder, "/once")
            Assert.True(p.WaitForExit(60000), "QI_Runtime did not exit")
            Assert.Equal(0, p.ExitCode)
        End Using

        ' Each export also writes a numbered snapshot of the data file next to it, here
        ' Part1_00001.WeldetroData.xml.
        Assert.True(File.Exists(Path.Combine(Folder, "Part1_00001.WeldetroData.xml")))
        Assert.Equal(ExampleLines, Lines("Part1.dfq"))
        Assert.Matches("^K0004/1 \d\d\.\d\d\.\d{4}/\d\d:\d\d:\d\d$", File.ReadAllLines(Path.Combine(OutFolder, "Part1.dfq"))(20))
    End Sub

    <Fact>
    Public Sub TheWindowShowsTheRunAndItsButtonsDoWhatTheySay()
        ' Start returns True once the window is up. Its text boxes echo the part program, the data
        ' file, the study and the target folder.
        Assert.True(Start(DataFile, "Type1", OutFolder))
        Assert.Equal(PartProgram, CType(Member(Window, "txtPartProgram"), TextBox).Text)
        Assert.Equal(DataFile, CType(Member(Window, "txtCfgFile"), TextBox).Text)
        Assert.Equal("Type1", CType(Member(Window, "txtStudyMode"), TextBox).Text)
        Assert.Equal(OutFolder, CType(Member(Window, "txtTargetFolder"), TextBox).Text)

        CType(Member(Window, "chkTopMost"), CheckBox).Checked = True
        Assert.True(Window.TopMost)
        ' Restore returns the window to normal size and to the taskbar; Hide minimizes it and
        ' takes it off the taskbar.
        Invoke(Window, "RestoreToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Equal(FormWindowState.Normal, Window.WindowState)
        Assert.True(Window.ShowInTaskbar)
        Invoke(Window, "btnHide_Click", Nothing, EventArgs.Empty)
        Assert.Equal(FormWindowState.Minimized, Window.WindowState)
        Assert.False(Window.ShowInTaskbar)

        ' The Create button writes the same .dfq content as an export run with /once.
        Invoke(Window, "btnCreate_Click", Nothing, EventArgs.Empty)
        Assert.Equal(ExampleLines, Lines("Part1.dfq"))
    End Sub

    <Fact>
    Public Sub StartedBeforeARunItExportsWhenTheRunEndsAndExits()
        Using p As Process = RunProgram(DataFile, "Type1", OutFolder)
            ' Waits one second and checks the program is still running, waiting for a run to end.
            System.Threading.Thread.Sleep(1000)
            Assert.False(p.HasExited)
            ' Starts the host's active part program without waiting for it. The end of that run
            ' must make the program export and exit within 60 seconds.
            Dim host As New PCDLRN.Application()
            host.ActivePartProgram.AsyncExecute()
            Assert.True(p.WaitForExit(60000), "QI_Runtime did not exit")
            Assert.Equal(0, p.ExitCode)
        End Using

        Assert.Equal(ExampleLines, Lines("Part1.dfq"))
    End Sub

    <Theory>
    <InlineData("", "The command line arguments cannot be empty.")>
    <InlineData("DATA|Type1", "Incorrect number of parameters.")>
    <InlineData("MISSING|Type1|OUT", "Cannot find WELDETRO data file.")>
    <InlineData("DATA|NoSuchStudy|OUT", "Studies Mode not authorized.")>
    Public Sub ABadCommandLineShowsAMessageAndLeavesLoad(ByVal args As String, ByVal message As String)
        ' Replaces the placeholders with real paths and splits on "|". RemoveEmptyEntries turns ""
        ' into no arguments, and "DATA|Type1" gives two.
        Dim commandLine As String() = args.Replace("DATA", DataFile).Replace("MISSING", Path.Combine(Folder, "None.WeldetroData.xml")).Replace("OUT", OutFolder).Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim started As Boolean
        OnOwnThread(Sub()
                        AnswerMessages()
                        started = Start(commandLine)
                    End Sub)

        ' Even a refused command line opens the window. What marks the refusal is the one message,
        ' the empty data file box, and the output folder never being created.
        Assert.True(started)

        Assert.EndsWith(message, Assert.Single(Messages))
        Assert.Equal("", CType(Member(Window, "txtCfgFile"), TextBox).Text)
        Assert.False(Directory.Exists(OutFolder))
    End Sub

    <Fact>
    Public Sub WithoutARunningHostItShowsAMessageAndStops()
        ' Clearing PCDLRN_PART_PROGRAM leaves no part program to find, so Start returns False
        ' after one message.
        System.Environment.SetEnvironmentVariable("PCDLRN_PART_PROGRAM", Nothing)
        AnswerMessages()

        Assert.False(Start(DataFile, "Type1", OutFolder))
        Assert.EndsWith("The measuring host must be running with the part program open.", Assert.Single(Messages))
    End Sub

End Class
