' Lets a user convert a catalog file into a destination folder by picking both paths and pressing
' Parse, with the actual import done by classWeldetroMainCatalog.fctImportWeldetroCatalog. The
' constructor applies the culture stored through RegistryManager before the controls are built,
' and Load pre-fills the two text boxes with default paths when they exist. The browse buttons and
' the text boxes all call ValidateInputs to keep the Parse button enabled only while both fields
' hold non-blank text. Parse checks the catalog file, creates the destination folder if needed and
' reports success or failure in a message box.
Option Strict On
Option Explicit On

Imports System.IO
Imports PcdWeldetro_ObjectLibrary
Imports System.Globalization
Imports System.Threading

Public Class FormMain

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        ' The registry key is initialized before the culture string is read from it.
        RegistryManager.InitializeRegistryKey()
        Dim strCultureString As String = RegistryManager.GetCultureString
        '---
        Thread.CurrentThread.CurrentCulture = New CultureInfo(strCultureString)
        ' Both cultures are set before InitializeComponent, so designer code and later resource
        ' lookups on this thread see the registry culture.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(strCultureString)
        '---
        InitializeComponent()
    End Sub
#End Region

#Region "FormMain_Load"
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strDefaultFolder As String
        Dim strDefaultCatalogFile As String
        Dim strDefaultDestinationFolder As String
        '---
        strDefaultDestinationFolder = FileManager.GetSystemVisibleDataPath() & "\Catalogs"
        strDefaultFolder = strDefaultDestinationFolder
        strDefaultCatalogFile = strDefaultFolder & "\" & "CATALOG EXAMPLE" & ".DFD"
        ' Each default is filled in only if it exists on disk; setting the text fires the
        ' TextChanged handler, which updates the Parse button.
        If File.Exists(strDefaultCatalogFile) = True Then txtCatalogFile.Text = strDefaultCatalogFile
        If Directory.Exists(strDefaultDestinationFolder) = True Then txtDestinationFolder.Text = strDefaultDestinationFolder
        ' Runs after the defaults so the font change applies to the finished controls.
        InitializeUIFont()
    End Sub
#End Region

#Region "Common UI Initialization"
    Private Sub InitializeUIFont()
        ' Only the zh-CHS culture gets the YaHei font at size 9; every other culture keeps the
        ' designer fonts.
        If GetCultureString() = "zh-CHS" Then
            Me.Font = New Font("Microsoft YaHei", 9)
            grpCatalogFile.Font = New Font("Microsoft YaHei", 9)
            txtCatalogFile.Font = New Font("Microsoft YaHei", 9)
            grpParseTo.Font = New Font("Microsoft YaHei", 9)
            lblCopyright.Font = New Font("Microsoft YaHei", 9)
            btnParse.Font = New Font("Microsoft YaHei", 9)
            btnExit.Font = New Font("Microsoft YaHei", 9)
        End If
    End Sub

    Private Function GetCultureString() As String
        Return RegistryManager.GetCultureString()
    End Function
#End Region

#Region "Exit Button"
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Application.Exit()
    End Sub
#End Region

#Region "Catalog File Browse Button"
    Private Sub btnBrowseCatalogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseCatalogFile.Click
        Dim fileDialogCatalogFile As New OpenFileDialog
        Dim lngCharCount As Integer
        Dim Response As DialogResult
        Dim i As Integer
        '---
        With fileDialogCatalogFile
            .Multiselect = False
            .Filter = ""
            .FileName = ""
            .CheckPathExists = True
            .DefaultExt = "*.dfd"
            .Filter = gResourceManager.GetString("WeldetroCatalogFile") & " (*.dfd)|*.dfd|" & gResourceManager.GetString("AllFiles") & " (*.*)|*.*"
            If txtCatalogFile.Text.Trim = "" Then
                .InitialDirectory = FileManager.GetSystemVisibleDataPath() & "\Catalogs"
                .FileName = ""
            Else
                .InitialDirectory = FileManager.GetPath(txtCatalogFile.Text)
                .FileName = FileManager.GetFileName(txtCatalogFile.Text)
            End If
            Response = .ShowDialog
            ' Cancelling leaves the text box and the saved setting unchanged.
            If Response = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            txtCatalogFile.Text = .FileName
            'update the settings with the latest file path
            For i = 0 To .FileName.Length - 1
                If .FileName.Substring(i, 1) = "\" Then lngCharCount = i
            Next
            My.Settings.strLastWeldetroCatalogPath = .FileName.Substring(0, lngCharCount)
        End With
        btnParse.Enabled = ValidateInputs()
    End Sub
#End Region

#Region "Destination Folder Browse Button"
    Private Sub btnBrowseDestinationFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDestinationFolder.Click
        Dim fbrBrowser As New FolderBrowserDialog
        With fbrBrowser
            If txtDestinationFolder.Text = "" Then
                .SelectedPath = FileManager.GetSystemVisibleDataPath()
            Else
                .SelectedPath = txtDestinationFolder.Text
            End If
            .ShowNewFolderButton = True
            ' The dialog result is not checked; after Cancel, SelectedPath keeps its preset value,
            ' so an empty box becomes the system data path.
            .ShowDialog()
            txtDestinationFolder.Text = .SelectedPath
        End With
        btnParse.Enabled = ValidateInputs()
    End Sub
#End Region

#Region "Parse Button"
    Private Sub btnParse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParse.Click
        Dim strCatalogFile As String
        Dim strDestinationFolder As String
        '--
        strCatalogFile = txtCatalogFile.Text.Trim
        strDestinationFolder = txtDestinationFolder.Text.Trim
        ' Only the catalog must already exist; a missing destination folder is created instead of
        ' rejected.
        If File.Exists(strCatalogFile) = False Then
            MessageBox.Show(gResourceManager.GetString("CatalogNotExist"), gResourceManager.GetString("CatalogFileParser"))
            Exit Sub
        End If
        If Directory.Exists(strDestinationFolder) = False Then Directory.CreateDirectory(strDestinationFolder)
        '--
        If ParseCalalogFile(strCatalogFile, strDestinationFolder) = True Then
            MessageBox.Show(gResourceManager.GetString("CatalogFileParsed"), gResourceManager.GetString("CatalogFileParser"))
        Else
            MessageBox.Show(gResourceManager.GetString("FailedToParse"), gResourceManager.GetString("CatalogFileParser"))
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the import reports failure or throws, so any exception shows only the
    ''' generic failure message.
    ''' </summary>
    Private Function ParseCalalogFile(ByVal CatalogFile As String, ByVal DestinationFolder As String) As Boolean
        Try
            If classWeldetroMainCatalog.fctImportWeldetroCatalog(CatalogFile, DestinationFolder) = False Then Return False
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "Parameter Checking"
    Private Function ValidateInputs() As Boolean
        ' Both boxes must contain non-blank text after trimming; whether the paths exist is
        ' checked only when Parse is clicked.
        Return Not (txtCatalogFile.Text.Trim = String.Empty) And Not (txtDestinationFolder.Text.Trim = String.Empty)
    End Function

    ''' <summary>
    ''' One handler serves both text boxes, so typing in either one re-evaluates the Parse button.
    ''' </summary>
    Private Sub txtInputArea_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCatalogFile.TextChanged, txtDestinationFolder.TextChanged
        btnParse.Enabled = ValidateInputs()
    End Sub
#End Region

End Class
