Imports System.IO
Imports Xunit

''' <summary>Save, Save As, Copy To, Close, Open and Recent files of the data file (*.WeldetroData.xml).</summary>
Public Class DataFileTests
    Inherits Workspace

    ''' <summary>
    ''' The data file is expected beside the part program with its base name: parts/BRACKET.prg
    ''' gives parts/BRACKET.WeldetroData.xml.
    ''' </summary>
    Private ReadOnly Property DataFile As String
        Get
            Return Path.Combine(Root, "parts", "BRACKET.WeldetroData.xml")
        End Get
    End Property

    Private Function RecentFiles() As ToolStripItemCollection
        ' The recent-files menu is rebuilt before its items are read, so they reflect the current
        ' list; after a single save, item 0 is that file.
        Invoke(Main, "UpdateRecentFileMenuItem")
        Return CType(Member(Main, "menuRecentFiles"), ToolStripMenuItem).DropDownItems
    End Function

    <Fact>
    Public Sub SaveWritesTheDataFileBesideThePartProgramAndRecentFilesOpensItAgain()
        StartAndNew("BRACKET.prg")
        ' One characteristic cell is edited so the reopen step can show that the value round-trips
        ' through the saved file.
        Row("DIM1.Y").Cells("K2002").Value = "Bore Y"

        ' A successful SaveFile returns True, writes the file and clears the dirty flag; because
        ' of that, the CloseFile below returns without a save question.
        Assert.True(CBool(Invoke(Main, "SaveFile")))
        Assert.True(File.Exists(DataFile))
        Assert.False(CBool(Member(Main, "IsFileDirty")))
        Assert.True(CBool(Invoke(Main, "CloseFile")))
        Assert.Equal(0, Characteristics.Rows.Count)

        ' Clicking the recent entry is expected to reopen the file fully: the file name global,
        ' four rows, the edited K2002, part value SN-0001, status FileOpened and the path in
        ' brackets at the end of the title.
        RecentFiles()(0).PerformClick()

        Assert.Equal(DataFile, CStr(GetGlobal("gWeldetroDataFileName")))
        Assert.Equal(4, Characteristics.Rows.Count)
        Assert.Equal("Bore Y", Row("DIM1.Y").Cells("K2002").Value)
        Assert.Equal("SN-0001", PartValue("K1001"))
        Assert.Equal(WeldetroKeyConfig.ActionStatusEnum.FileOpened, Member(Main, "actionStatus"))
        Assert.EndsWith("[" & DataFile & "]", Main.Text)
    End Sub

    <Fact>
    Public Sub CopyToCopiesTheDataFileWithItsPartProgramAndCadAndSaveAsWritesTheChosenFile()
        StartAndNew("BRACKET.prg")
        Invoke(Main, "SaveFile")
        ' A .cad file with the part program's base name is expected to be copied together with the
        ' data file and the part program.
        File.WriteAllText(Path.Combine(Root, "parts", "BRACKET.cad"), "cad")
        Dim target As String = Directory.CreateDirectory(Path.Combine(Root, "copy")).FullName
        Choose(target)
        Invoke(Main, "CopyToMenuItem_Click", Nothing, EventArgs.Empty)
        ' Ordinal ordering puts "BRACKET.WeldetroData.xml" before "BRACKET.cad" because 'W' (0x57)
        ' sorts below 'c' (0x63); a culture-aware sort would reverse them.
        Assert.Equal({"BRACKET.WeldetroData.xml", "BRACKET.cad", "BRACKET.prg"}, Directory.GetFiles(target).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray())
        ' a second copy replaces the first, and the files' own folder already holds them
        File.WriteAllText(Path.Combine(Root, "parts", "BRACKET.cad"), "cad 2")
        ' The first pass copies into the target again and must replace the older .cad; the second
        ' pass names the files' own folder, where source and destination coincide, and must still
        ' leave "cad 2".
        For Each folder As String In {target, Path.Combine(Root, "parts")}
            Choose(folder)
            Invoke(Main, "CopyToMenuItem_Click", Nothing, EventArgs.Empty)
            Assert.Equal("cad 2", File.ReadAllText(Path.Combine(folder, "BRACKET.cad")))
        Next

        Dim chosen As String = Path.Combine(Root, "parts", "Other.WeldetroData.xml")
        Choose(chosen)
        ' Save As writes the chosen file and makes it the current data file in the file name
        ' global.
        Invoke(Main, "SaveAsMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.True(File.Exists(chosen))
        Assert.Equal(chosen, CStr(GetGlobal("gWeldetroDataFileName")))
    End Sub

    <Fact>
    Public Sub OpenOffersTheDataFileBesideTheHostProgramAndReadsIt()
        StartAndNew("BRACKET.prg")
        Invoke(Main, "SaveFile")
        Invoke(Main, "CloseFile")

        Choose(DataFile)
        Invoke(Main, "OpenFileMenuItem_Click", Nothing, EventArgs.Empty)

        ' The open dialog is expected to propose only the data file's name, not a full path.
        Assert.Equal("BRACKET.WeldetroData.xml", Offered)
        Assert.Equal(4, Characteristics.Rows.Count)
        Assert.Equal(WeldetroKeyConfig.ActionStatusEnum.FileOpened, Member(Main, "actionStatus"))
        Assert.EndsWith("[" & DataFile & "]", Main.Text)
    End Sub

    <Fact>
    Public Sub CloseAsksToSaveAChangedFileAndCancelKeepsItOpen()
        StartAndNew("BRACKET.prg")

        ' Cancel on the save question for the unsaved new file keeps it open with its four rows.
        Answer(DialogResult.Cancel)
        Assert.False(CBool(Invoke(Main, "CloseFile")))
        Assert.Equal(4, Characteristics.Rows.Count)

        ' No closes without writing, so no data file exists afterwards; the two messages are the
        ' questions from the two CloseFile calls.
        Answer(DialogResult.No)
        Assert.True(CBool(Invoke(Main, "CloseFile")))
        Assert.Equal(0, Characteristics.Rows.Count)
        Assert.False(File.Exists(DataFile))
        Assert.Equal(2, Messages.Count)
    End Sub

    <Fact>
    Public Sub APartDataValueTypedByTheUserMarksTheOpenedFileChanged()
        StartAndNew("BRACKET.prg")
        Invoke(Main, "SaveFile")
        Invoke(Main, "CloseFile")
        ' Opening the saved file directly returns True, and a freshly opened file is not dirty.
        Assert.True(CBool(Invoke(Main, "OpenFile", DataFile)))
        Assert.False(CBool(Member(Main, "IsFileDirty")))

        Dim part As DataGridView = CType(Member(Main, "dgvPartData"), DataGridView)
        ' The value goes through the grid's edit cycle (BeginEdit, editing control text, EndEdit)
        ' as typing does; K1900's value cell is one the user may edit.
        part.CurrentCell = part.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "K1900").Cells(1)
        part.BeginEdit(True)
        part.EditingControl.Text = "Note"
        part.EndEdit()

        Assert.Equal("Note", PartValue("K1900"))
        Assert.True(CBool(Member(Main, "IsFileDirty")))
    End Sub

    <Fact>
    Public Sub ClosingTheWindowWithCancelInTheSaveQuestionKeepsItOpen()
        StartAndNew("BRACKET.prg")

        Answer(DialogResult.Cancel)
        Main.Close()
        ' DoEvents lets the window process the close request; with Cancel as the answer, it asks
        ' once and stays visible and undisposed.
        Application.DoEvents()

        Assert.Single(Messages)
        Assert.False(Main.IsDisposed)
        Assert.True(Main.Visible)
    End Sub

    <Fact>
    Public Sub OpenAsksToKeepTheCurrentKeyConfigurationWhenTheFileNamesAnother()
        StartAndNew("BRACKET.prg")
        Invoke(Main, "SaveFile")
        Invoke(Main, "CloseFile")
        ' The saved file is rewritten to name Other.qdascfg.xml, a key configuration other than
        ' the current Default.qdascfg.xml.
        File.WriteAllText(DataFile, File.ReadAllText(DataFile).Replace("Default.qdascfg.xml", "Other.qdascfg.xml"))

        Answer(DialogResult.OK)
        Assert.True(CBool(Invoke(Main, "OpenFile", DataFile)))

        Assert.Single(Messages)
        ' The question is expected to show the other configuration's name in upper case; after OK
        ' the file still loads its four rows and is marked changed.
        Assert.Contains("OTHER.QDASCFG.XML", Messages(0))
        Assert.Equal(4, Characteristics.Rows.Count)
        Assert.True(CBool(Member(Main, "IsFileDirty")))
    End Sub

    <Fact>
    Public Sub ARecentFileThatIsGoneIsOfferedForRemoval()
        StartAndNew("BRACKET.prg")
        Invoke(Main, "SaveFile")
        Invoke(Main, "CloseFile")
        ' The data file is deleted so its recent entry points at a missing file; answering Yes
        ' removes that entry and leaves the menu empty.
        File.Delete(DataFile)

        Answer(DialogResult.Yes)
        RecentFiles()(0).PerformClick()

        Assert.Single(Messages)
        Assert.Equal(0, RecentFiles().Count)
    End Sub
End Class
