Imports PcdWeldetro_ObjectLibrary
Imports WeldetroKeyConfig
Imports Xunit

''' <summary>The Setup, View, language and Help windows of the configurator's main window.</summary>
<Collection("Configurator windows")>
Public Class SetupWindowsTests
    Inherits Configurator

    ''' <summary>
    ''' One shared empty EventArgs, passed to every event handler this class invokes by name.
    ''' </summary>
    Private Shared ReadOnly NoArgs As EventArgs = EventArgs.Empty

    ''' <summary>A key configuration with the given keys active, the others as built in.</summary>
    Private Shared Sub WriteKeyConfiguration(ByVal name As String, ByVal ParamArray active() As String)
        ' Writes eight keys. Each uses its own key as the fourth argument, with type AN, length 20
        ' and source WELDETRO_CFG. Only K2003 gets catalog K4090, and only K2004 gets True in the
        ' ninth argument. The last argument is True only for keys named in active, since
        ' Array.IndexOf returns -1 otherwise. For example, ("First.qdascfg.xml", "K1005", "K2003")
        ' leaves just those two keys True.
        Dim keys As New CollectionKeyFields
        For Each k As String In {"K0001", "K0002", "K0004", "K1001", "K1005", "K2003", "K2004", "K2005"}
            Dim catalog As String = If(k = "K2003", "K4090", "")
            keys.Add(New classKeyField(k, "", catalog, k, "AN", False, "20", "WELDETRO_CFG", k = "K2004", Array.IndexOf(active, k) >= 0))
        Next
        keys.XMLSerializeKeyFields(DataPath("Settings/" & name))
    End Sub

    ''' <summary>The main window, not yet shown: showing it runs its Load, which finds the key
    ''' configurations, and makes it visible, which builds the grids.</summary>
    Private Function MainWindow() As frmMain
        ' Points the catalog and predefined value paths into the test data folder before the
        ' window is built, so its Load and grids read only test files.
        Settings.ParsedCatalogXMLFilesPath = DataPath("Catalogs")
        Settings.strPredefinedValuePath = DataPath("PredefinedValues")
        Return New frmMain()
    End Function

    <Fact>
    Public Sub KeyConfigurationChoiceListsTheFilesAndRebuildsTheGrids()
        WriteKeyConfiguration("First.qdascfg.xml", "K1005", "K2003")
        WriteKeyConfiguration("Second.qdascfg.xml", "K1005", "K2005")
        Dim main As frmMain = Shown(MainWindow())
        Dim combo As ToolStripComboBox = Control(Of ToolStripComboBox)(main, "KFieldSettingsToolComboBox")
        ' The choices appear upper-cased. They are sorted here so the check does not depend on
        ' listing order.
        Assert.Equal({"FIRST.QDASCFG.XML", "SECOND.QDASCFG.XML"}, combo.Items.Cast(Of String).OrderBy(Function(s) s))

        For Each choice As String In {"FIRST.QDASCFG.XML", "SECOND.QDASCFG.XML"}
            ' Calls the drop-down and drop-down-closed handlers around each selection, the same
            ' sequence a user's choice produces. Each pass ends with the selected file loaded.
            Invoke(main, "KFieldSettingsToolComboBox_DropDown", combo, NoArgs)
            combo.SelectedItem = choice
            Invoke(main, "KFieldSettingsToolComboBox_DropDownClosed", combo, NoArgs)
        Next
        ' Although the list shows the name upper-cased, the name stored is the file's own
        ' spelling, Second.qdascfg.xml.
        Assert.Equal("Second.qdascfg.xml", Settings.strLastWeldetroConfigFileName)
        Dim columns As DataGridViewColumnCollection = Control(Of DataGridView)(main, "dgvCharacteristicsData").Columns
        ' The characteristic columns follow the keys active in Second: K2005 is present, and
        ' K2003, active only in First, is gone.
        Assert.True(columns.Contains("K2005"))
        Assert.False(columns.Contains("K2003"))
        ' The part grid's first cell shows K1005, the part key that is active in both files.
        Assert.Equal("K1005", Control(Of DataGridView)(main, "dgvPartData").Rows(0).Cells(0).Value)
    End Sub

    <Fact>
    Public Sub CatalogSetupTakesTheBrowsedFileAndItsValuesReachTheCatalogColumns()
        Dim catalog As String = DataPath("Catalogs/Catalog Example.dfd")
        IO.Directory.CreateDirectory(DataPath("Catalogs"))
        ' Copies the example catalog from the source tree, found four directories above the test
        ' assembly, into the test data folder.
        IO.File.Copy(IO.Path.Combine(IO.Path.GetDirectoryName(Program.Location), "..", "..", "..", "..", "005_WeldetroKeyConfig", "src", "Data", "Catalogs", "Catalog Example.dfd"), catalog)
        Dim dialog As New frmWeldetroCatalogSetup("", "")
        Control(Of TextBox)(dialog, "txtCurrentCatalogFile").Text = catalog & " "
        Assert.True(Control(Of Button)(dialog, "btnSetAsDefault").Enabled)
        Invoke(dialog, "btnOK_Click", dialog, NoArgs)
        Assert.Equal(catalog, dialog.CurrentCatalogFileName)

        WriteKeyConfiguration("Cat.qdascfg.xml", "K2003")
        Settings.strLastWeldetroConfigFileName = "Cat.qdascfg.xml"
        Settings.DefaultCatalogFile = dialog.CurrentCatalogFileName
        Settings.CurrentCatalogFile = dialog.CurrentCatalogFileName
        Dim main As frmMain = MainWindow()
        ' Converting the catalog creates K4090.WeldetroCatalog.xml. K4090 is the catalog
        ' WriteKeyConfiguration gives K2003, so the K2003 column draws its items from that file.
        main.ConvertWeldetroCatalogToXMLFiles()
        Assert.True(IO.File.Exists(DataPath("Catalogs/K4090.WeldetroCatalog.xml")))
        Shown(main)
        Dim column As DataGridViewComboBoxColumn = CType(Control(Of DataGridView)(main, "dgvCharacteristicsData").Columns("K2003"), DataGridViewComboBoxColumn)
        ' Catalog entries appear as "(1) [Inspector 1] [I1]".
        Assert.Contains("(1) [Inspector 1] [I1]", column.Items.Cast(Of String))
        ' The catalog name box shows the file name without its .dfd extension.
        Assert.Equal("Catalog Example", Control(Of ToolStripTextBox)(main, "CatalogNameToolStripTextBox").Text)
    End Sub

    <Fact>
    Public Sub DefinedFieldContentsListPredefinedKeysAndSaveUnderTheLanguage()
        IO.Directory.CreateDirectory(DataPath("PredefinedValues"))
        Settings.strPredefinedValuePath = DataPath("PredefinedValues")
        ' The language becomes part of each values file name, as in K1005.de-DE.xml.
        SetGlobal("gsLanguage", "de-DE")
        Dim keys As New CollectionKeyFields
        ' Only the two keys with True in the ninth argument are listed; K1007 is left out. The
        ' label uses the second argument when it has text, otherwise the fourth. So K1005 shows
        ' "Text", and K2004, whose second argument is empty, shows "Material".
        keys.Add(New classKeyField("K1005", "Text", "", "Additional text", "AN", False, "40", "WELDETRO_CFG", True, True))
        keys.Add(New classKeyField("K1007", "", "", "Output", "AN", False, "20", "WELDETRO_CFG", False, True))
        keys.Add(New classKeyField("K2004", "", "", "Material", "I5", False, "5", "WELDETRO_CFG", True, True))
        SetGlobal("gMyKeyList", keys)

        Dim file As String = DataPath("PredefinedValues/K1005.de-DE.xml")
        Dim values As New CollectionDefinedFieldContents
        values.Add(New classDefinedFieldContent With {.Value = "A", .Description = "First"})
        values.XMLSerializeDefinedFieldContents(file)
        ' The same one-row file is written for K2004 as well, so both keys start with value A.
        values.XMLSerializeDefinedFieldContents(DataPath("PredefinedValues/K2004.de-DE.xml"))

        Dim f As frmDefinedFieldContents = Shown(New frmDefinedFieldContents())
        Dim list As ListBox = Control(Of ListBox)(f, "listKeys")
        Assert.Equal({"K1005 -- Text", "K2004 -- Material"}, list.Items.Cast(Of String))
        Dim grid As DataGridView = Control(Of DataGridView)(f, "dgvPredefinedValues")
        Assert.False(grid.Columns("colValue").ReadOnly)
        Assert.Equal("A", grid.Rows(0).Cells("colValue").Value)
        grid.Rows(0).Cells("colDescription").Value = "Changed"

        ' A fixed key's values cannot be changed.
        list.SelectedIndex = 1
        Assert.True(grid.Columns("colValue").ReadOnly)
        Assert.False(grid.AllowUserToAddRows)

        ' The save is invoked by name, without closing the form.
        Invoke(f, "SavePredefinedValues")
        Dim saved As CollectionDefinedFieldContents = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(file)
        Assert.Equal("A", saved(0).Value)
        Assert.Equal("Changed", saved(0).Description)
    End Sub

    Private Function StudySettings() As frmStudySettings
        Return Shown(New frmStudySettings())
    End Function

    <Fact>
    Public Sub StudySettingsAreSavedPerStudyTypeAndReadBack()
        Dim f As frmStudySettings = StudySettings()
        Dim studies As ListBox = Control(Of ListBox)(f, "lstStudyName")
        Dim grid As DataGridView = Control(Of DataGridView)(f, "DataGridView1")
        ' Type1's first row is locked and shows 0.
        studies.SelectedItem = "Type1"
        Assert.True(grid.Rows(0).ReadOnly)
        Assert.Equal("0", grid.Rows(0).Cells(1).Value)
        grid.Rows(4).Cells(1).Value = "10"
        grid.Rows(4).Cells(2).Value = "5"
        grid.Rows(4).Cells(3).Value = "20"
        studies.SelectedItem = "Type2"
        ' Switching from Type1 to Type2 writes Type1.StudySettings.XML. Row 4 now shows Type2's
        ' empty value.
        Assert.True(IO.File.Exists(DataPath("Settings/Type1.StudySettings.XML")))
        Assert.Equal("", grid.Rows(4).Cells(1).FormattedValue)

        studies.SelectedItem = "Type1"
        ' Reselecting Type1 reads back row 4 as its key K2222 followed by the 10, 5 and 20 entered
        ' before.
        Assert.Equal({"K2222", "10", "5", "20"}, grid.Rows(4).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.FormattedValue)))
        Assert.True(grid.Rows(0).ReadOnly)
    End Sub

    <Fact>
    Public Sub StudySettingsClearValuesOutsideTheLimits()
        Dim f As frmStudySettings = StudySettings()
        Control(Of ListBox)(f, "lstStudyName").SelectedItem = "Type2"
        Dim row As DataGridViewRow = Control(Of DataGridView)(f, "DataGridView1").Rows(0)
        ' Sets a cell and returns the text it then shows; an empty result means the value was
        ' cleared. Per the checks below, column 1 is the default, 2 the minimum and 3 the maximum.
        ' Traced: minimum 8 is kept and maximum 5 is cleared, while 12 is kept. Defaults 7 and 13
        ' fall outside 8 to 12 and are cleared, while 10 is kept. After that, minimum 11 and
        ' maximum 9 fall on the wrong side of 10 and are cleared.
        Dim enter = Function(col As Integer, text As String) As String
                        row.Cells(col).Value = text
                        Return CStr(row.Cells(col).FormattedValue)
                    End Function
        ' Without a default, the minimum may not exceed the maximum.
        Assert.Equal("8", enter(2, "8"))
        Assert.Equal("", enter(3, "5"))
        Assert.Equal("12", enter(3, "12"))
        ' The default lies between minimum and maximum.
        Assert.Equal("", enter(1, "7"))
        Assert.Equal("", enter(1, "13"))
        Assert.Equal("10", enter(1, "10"))
        ' With a default, a minimum above it and a maximum below it are refused.
        Assert.Equal("", enter(2, "11"))
        Assert.Equal("", enter(3, "9"))
        ' Negative numbers and text are refused.
        Assert.Equal("", enter(2, "-1"))
        Assert.Equal("", enter(2, "abc"))
    End Sub

    <Fact>
    Public Sub InterfaceSettingsAreWrittenOnOkAndReadBackOnTheNextOpening()
        Dim file As String = DataPath("Settings/Settings.XML")
        ' Writes a settings file with default values first, so the first Load starts from a known
        ' state.
        Call New classWeldetroInterfaceSettings().XMLSerializeInterfaceSettings(file)
        Dim f As New frmInterfaceSetup()
        ' Load is invoked by name, without showing the form.
        Invoke(f, "frmInterfaceSetup_Load", f, NoArgs)
        Control(Of RadioButton)(f, "RadioButtonDefaultFolder").Checked = True
        Control(Of Label)(f, "LabelDefaultFolder").Text = "/data/out"
        Control(Of RadioButton)(f, "RadioButtonOneFilePerJob").Checked = True
        Control(Of RadioButton)(f, "RadioButtonDfdDfx").Checked = True
        Control(Of RadioButton)(f, "RadioButtonAttribute256").Checked = True
        Control(Of CheckBox)(f, "CheckBoxUse4DigitsCounter").Checked = True
        Control(Of RadioButton)(f, "RadioButtonInterfaceFileNameRule").Checked = True
        Control(Of ComboBox)(f, "ComboBoxFileName1").SelectedIndex = 4
        Control(Of ComboBox)(f, "ComboBoxFileName3").SelectedIndex = 1
        Control(Of ComboBox)(f, "ComboBoxSeparator").Text = "__"
        ' Clicking OK writes Settings.XML, which is read back both directly and by a second
        ' window's Load.
        Invoke(f, "ButtonOK_Click", f, NoArgs)

        Dim saved As classWeldetroInterfaceSettings = classWeldetroInterfaceSettings.XmlDeserializeInterfaceSettings(file)
        Assert.Equal("/data/out", saved.DefaultFolder)
        Assert.Equal(classWeldetroInterfaceSettings.EnumWriteFileMode.OneFilePerJob, saved.WriteFileMode)
        Assert.Equal(classWeldetroInterfaceSettings.EnumFileName.MM_DD, saved.FileNameSegment1)
        Assert.Equal(classWeldetroInterfaceSettings.EnumFileName.Empty, saved.FileNameSegment2)

        Dim again As New frmInterfaceSetup()
        Invoke(again, "frmInterfaceSetup_Load", again, NoArgs)
        Assert.True(Control(Of RadioButton)(again, "RadioButtonDefaultFolder").Checked)
        Assert.Equal("/data/out", Control(Of Label)(again, "LabelDefaultFolder").Text)
        Assert.True(Control(Of RadioButton)(again, "RadioButtonOneFilePerJob").Checked)
        Assert.True(Control(Of RadioButton)(again, "RadioButtonDfdDfx").Checked)
        Assert.True(Control(Of RadioButton)(again, "RadioButtonAttribute256").Checked)
        Assert.True(Control(Of CheckBox)(again, "CheckBoxUse4DigitsCounter").Checked)
        Assert.True(Control(Of RadioButton)(again, "RadioButtonInterfaceFileNameRule").Checked)
        Assert.Equal(4, Control(Of ComboBox)(again, "ComboBoxFileName1").SelectedIndex)
        Assert.Equal(1, Control(Of ComboBox)(again, "ComboBoxFileName3").SelectedIndex)
        Assert.Equal("__", Control(Of ComboBox)(again, "ComboBoxSeparator").Text)
        again.Dispose()
    End Sub

    <Fact>
    Public Sub LanguageMenuChecksTheChosenLanguageOnly()
        Dim main As New frmMain()
        Dim items As ToolStripItemCollection = Control(Of ToolStripMenuItem)(main, "menuLanguage").DropDownItems
        ' The language menu holds exactly 14 items.
        Assert.Equal(14, items.Count)
        Dim expected As New Dictionary(Of String, String) From {{"en-US", "menuEnglish"}, {"ko-KR", "menuKorean"}, {"zh-CHT", "menuChineseTraditional"}, {"sv-SE", "menuSwedish"}}
        For Each pair As KeyValuePair(Of String, String) In expected
            ' Single fails unless exactly one item is checked after each language is chosen.
            Invoke(main, "UpdateLanguageMenuItem", pair.Key)
            Assert.Equal(pair.Value, items.Cast(Of ToolStripMenuItem).Single(Function(i) i.Checked).Name)
        Next
        main.Dispose()
    End Sub

    <Fact>
    Public Sub ViewItemsToggleAlwaysOnTopToolbarAndStatusBar()
        Dim main As New frmMain()
        ' Always-on-top switches TopMost on the window and checks the matching toolbar button.
        Control(Of ToolStripMenuItem)(main, "menuAlwaysOnTop").PerformClick()
        Assert.True(main.TopMost)
        Assert.True(Control(Of ToolStripButton)(main, "AlwaysOnTopToolButton").Checked)
        Control(Of ToolStripMenuItem)(main, "menuToolbar").PerformClick()
        ' One click each leaves the toolbar and status bar items unchecked.
        Control(Of ToolStripMenuItem)(main, "menuStatusbar").PerformClick()
        Assert.False(Control(Of ToolStripMenuItem)(main, "menuToolbar").Checked)
        Assert.False(Control(Of ToolStripMenuItem)(main, "menuStatusbar").Checked)
        ' A second click turns TopMost off again.
        Control(Of ToolStripMenuItem)(main, "menuAlwaysOnTop").PerformClick()
        Assert.False(main.TopMost)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub AboutShowsVersionAndBuild()
        Dim about As FormAbout = Shown(New FormAbout())
        Dim version As Version = Program.GetName().Version
        ' The version label is the assembly's major and minor version followed by " (RC)", so
        ' version 3.2 gives "3.2 (RC)". The build label must read x86 or x64, then " Build # ",
        ' then digits only.
        Assert.Equal(String.Format("{0}.{1} (RC)", version.Major, version.Minor), Control(Of Label)(about, "lblProductVersion").Text)
        Assert.Matches("^x(86|64) Build # \d+$", Control(Of Label)(about, "lblBuildNumber").Text)
    End Sub
End Class
