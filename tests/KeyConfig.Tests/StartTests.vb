Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports Microsoft.VisualBasic.ApplicationServices
Imports PcdWeldetro_ObjectLibrary
Imports Xunit

''' <summary>
''' The configurator's start (behind the password the splash asks for) and the key configuration
''' the K-field editor writes, as the main window reads it. Each test has its own data folder: HOME
''' points the shell32 stand-in at a temporary folder.
''' </summary>
Public Class StartTests
    Implements IDisposable

    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
    Private Shared ReadOnly Program As Assembly = GetType(WeldetroKeyConfig.frmSplashScreen).Assembly
    Private ReadOnly oldHome As String = System.Environment.GetEnvironmentVariable("HOME")
    Private ReadOnly home As String = Path.Combine(Path.GetTempPath(), "keyconfig-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly forms As New List(Of Form)

    Public Sub New()
        System.Environment.SetEnvironmentVariable("HOME", home)
        ' My.Application.Info describes the entry assembly; in the program that is the configurator
        ' itself, whose folder holds the shipped Catalogs, PredefinedValues and Settings.
        Dim app As Object = Program.GetType("WeldetroKeyConfig.My.MyProject").GetProperty("Application", Any).GetValue(Nothing)
        GetType(ApplicationBase).GetField("m_AssemblyInfo", Any).SetValue(app, New AssemblyInfo(Program))
        SetGlobal("gRM", New ResourceManager("WeldetroKeyConfig.strings", Program))
        SetGlobal("gLogManager", New LogManager(Path.Combine(Path.GetTempPath(), "keyconfig-" & Guid.NewGuid().ToString("N") & ".log")))
        SetGlobal("gsLanguage", "en-US")
    End Sub

    Private Shared Sub SetGlobal(ByVal name As String, ByVal value As Object)
        Program.GetType("WeldetroKeyConfig.modGlobalDeclarations").GetField(name, Any).SetValue(Nothing, value)
    End Sub

    Private Shared ReadOnly Property Settings As Object
        Get
            Return Program.GetType("WeldetroKeyConfig.My.MySettings").GetProperty("Default", Any).GetValue(Nothing)
        End Get
    End Property

    Private Shared Function DataPath(ByVal name As String) As String
        Return FileManager.GetSystemVisibleDataPath().Replace("\"c, "/"c) & "/" & name
    End Function

    Private Function Make(Of T As Form)(ByVal f As T) As T
        forms.Add(f)
        Return f
    End Function

    Private Shared Function Control(ByVal target As Object, ByVal name As String) As DataGridView
        Return CType(target.GetType().GetProperty(name, Any).GetValue(target), DataGridView)
    End Function

    Private Shared Sub Run(ByVal target As Object, ByVal name As String)
        target.GetType().GetMethod(name, Any).Invoke(target, Nothing)
    End Sub

    <Fact>
    Public Sub StartFillsTheDataFoldersFromTheShippedOnesAndImportsTheDefaultCatalog()
        Settings.DefaultCatalogFile = ""
        Run(Make(New WeldetroKeyConfig.frmSplashScreen()), "InitializeDataDirectories")

        Dim shipped As String = Path.GetDirectoryName(Program.Location)
        For Each folder As String In {"Catalogs", "PredefinedValues", "Settings"}
            For Each f As String In Directory.GetFiles(Path.Combine(shipped, folder))
                Assert.True(File.Exists(DataPath(folder & "/" & Path.GetFileName(f))), folder & "/" & Path.GetFileName(f))
            Next
        Next
        Assert.True(Directory.Exists(DataPath("TemporaryFiles")))
        Assert.True(File.Exists(DataPath("Settings/Default.qdascfg.xml")))
        Assert.Equal(DataPath("Catalogs"), CStr(Settings.ParsedCatalogXMLFilesPath).Replace("\"c, "/"c))

        ' The example catalog is converted into one XML file per catalog it holds.
        Dim machines As classWeldetroMainCatalog = classWeldetroMainCatalog.XmlDeserializeclassWeldetroMainCatalog(DataPath("Catalogs/K4220.WeldetroCatalog.xml"))
        Assert.Equal("Machines", machines.MainCatalogName)
        Assert.Equal(2, machines.CatalogValues.Count)
        Assert.True(File.Exists(DataPath("Catalogs/K4070.WeldetroCatalog.xml")))
    End Sub

    <Fact>
    Public Sub TheMainWindowShowsTheKeysTheKFieldEditorWrites()
        Directory.CreateDirectory(DataPath("Settings"))
        SetGlobal("gMyKeyList", New CollectionKeyFields)

        ' K-field editor: New (the built-in keys with its fixed settings), then Save.
        Dim editor As WeldetroKeyConfig.frmKFieldSetup = Make(New WeldetroKeyConfig.frmKFieldSetup())
        Run(editor, "InitializeSupportedKeyFieldList")
        Run(editor, "InitializeDataGrid")
        Run(editor, "CreateNewKFieldSettingFile")
        editor.GetType().GetField("myXMLFileName", Any).SetValue(editor, "Written.qdascfg.xml")
        Run(editor, "SaveDataGrid")
        Dim written As CollectionKeyFields = CollectionKeyFields.XmlDeserializeKeyFields(DataPath("Settings/Written.qdascfg.xml"))
        Assert.Equal("PCD_HEADER", written.Search("K1001").WhereFrom)

        ' Main window: shown with that file as the last key configuration, it builds its grids.
        Settings.strLastWeldetroConfigFileName = "Written.qdascfg.xml"
        Dim main As WeldetroKeyConfig.frmMain = Make(New WeldetroKeyConfig.frmMain())
        main.Show()
        Application.DoEvents()
        Dim partData As DataGridView = Control(main, "dgvPartData")
        Dim characteristics As DataGridView = Control(main, "dgvCharacteristicsData")

        Dim partKeys As New List(Of String)
        For Each row As DataGridViewRow In partData.Rows
            partKeys.Add(CStr(row.Cells(0).Value))
        Next
        ' Active part keys: the three read from the part program header, and K1900 set up here.
        Assert.Equal({"K1001", "K1002", "K1004", "K1900"}, partKeys.ToArray())
        Assert.True(partData.Rows(0).Cells(1).ReadOnly)
        Assert.False(partData.Rows(3).Cells(1).ReadOnly)
        ' Active characteristic keys set up here become columns.
        Assert.True(characteristics.Columns.Contains("K2001"))
        Assert.True(characteristics.Columns.Contains("K2002"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In forms
            f.Dispose()
        Next
        System.Environment.SetEnvironmentVariable("HOME", oldHome)
        Try
            Directory.Delete(home, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
