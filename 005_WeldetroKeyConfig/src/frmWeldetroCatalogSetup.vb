' Lets the user choose the catalog file for the session and optionally store it as the default.
' The caller passes the current and default paths to the constructor and reads them back through
' the two properties after the form closes. The TextChanged handler keeps the text box, the
' current-path field, the Set As Default button and the error marker in step. Validation only
' marks the text box when the path is blank or the file is missing. Closing by any route makes the
' main form visible again.
Option Compare Text
Option Explicit On
Option Infer Off
Imports System.IO
Imports PcdWeldetro_ObjectLibrary
Public Class frmWeldetroCatalogSetup

    ''' <summary>
    ''' Holds the trimmed text box value, updated on every edit and again on OK.
    ''' </summary>
    Property CurrentCatalogFileName As String
        Get
            Return currentCatalogFile
        End Get
        Set(value As String)
            currentCatalogFile = value
        End Set
    End Property

    ''' <summary>
    ''' Changes only when Set As Default is confirmed, which also writes the setting at once.
    ''' </summary>
    Property DefaultCatalogFileName As String
        Get
            Return defaultCatalogFile
        End Get
        Set(value As String)
            defaultCatalogFile = value
        End Set
    End Property

    Private Sub frmWeldetroCatalogSetup_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frmMain.Visible = True
    End Sub

    Private currentCatalogFile As String = String.Empty
    Private defaultCatalogFile As String = String.Empty

    ''' <summary>
    ''' The fields are set after InitializeComponent; the text box itself is filled later, in Load.
    ''' </summary>
    Sub New(currentCatalogFile As String, defaultCatalogFile As String)
        InitializeComponent()
        Me.currentCatalogFile = currentCatalogFile
        Me.defaultCatalogFile = defaultCatalogFile
    End Sub

    Private Sub InitializeHelpProvider()
        HelpProviderCatalogSetup.HelpNamespace = frmMain.GetHelpFullFileName
        HelpProviderCatalogSetup.SetHelpNavigator(Me, HelpNavigator.Topic)
        ' Pressing F1 on this form opens this topic in the main form's help file.
        HelpProviderCatalogSetup.SetHelpKeyword(Me, "Setting_Up_the_Q-DAS_Catalog_File.htm")
    End Sub

    Private Sub InitializeUIFont()
        If gsLanguage = "zh-CHS" Then
            Me.Font = New Font("Microsoft YaHei", 9.0!)
        End If
    End Sub

    Private Sub frmWeldetroCatalogSetup_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            InitializeHelpProvider()
            InitializeUIFont()
            txtCurrentCatalogFile.Text = currentCatalogFile
            ' Setting the text above raises TextChanged only if the text actually changes, so
            ' these calls also cover an unchanged value such as an empty path.
            btnSetAsDefault.Enabled = shouldSetAsDefaultButtonBeEnabled()
            CheckCatalogFileValidation()
        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in frmWeldetroCatalogSetup_Load of frmWeldetroCatalogSetup, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CheckCatalogFileValidation()
        ' The old message is cleared first so a corrected path removes the marker; blank is
        ' checked before existence, so text of only spaces reports as empty.
        ErrorProvider.SetError(txtCurrentCatalogFile, String.Empty)
        If txtCurrentCatalogFile.Text.Trim() = String.Empty Then
            ErrorProvider.SetError(txtCurrentCatalogFile, gRM.GetString("CatalogFileEmpty"))
        ElseIf Not IO.File.Exists(txtCurrentCatalogFile.Text.Trim()) Then
            ErrorProvider.SetError(txtCurrentCatalogFile, gRM.GetString("CatalogFileNotExist"))
        End If
    End Sub

    Private Function shouldSetAsDefaultButtonBeEnabled() As Boolean
        ' Case and surrounding spaces are ignored: "C:\A.dfd " and "c:\a.dfd" count as the same
        ' file, so the button is disabled.
        Return currentCatalogFile.Trim().ToUpper() <> defaultCatalogFile.Trim().ToUpper()
    End Function

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Cursor = Cursors.WaitCursor
        ' Stores the trimmed text so the caller reads it through CurrentCatalogFileName.
        currentCatalogFile = txtCurrentCatalogFile.Text.Trim()
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnBrowseCatalogLocation_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseCatalogLocation.Click
        Dim ofd As New OpenFileDialog
        With ofd
            ' Opens in the folder of the typed path, or in My Documents when the path has no
            ' folder or that folder no longer exists.
            Dim initialDir As String = FileManager.GetPath(txtCurrentCatalogFile.Text.Trim)
            If (initialDir = String.Empty) Or (Not Directory.Exists(initialDir)) Then
                .InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            Else
                .InitialDirectory = initialDir
            End If
            .Filter = gRM.GetString("sWeldetroCatalogFile") + "(*.dfd)|*.dfd"
            .FileName = FileManager.GetFileName(txtCurrentCatalogFile.Text.Trim)
        End With
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtCurrentCatalogFile.Text = ofd.FileName
        End If
    End Sub

    Private Sub btnSetAsDefault_Click(sender As System.Object, e As System.EventArgs) Handles btnSetAsDefault.Click
        If MessageBox.Show(gRM.GetString("SetCatalogFileAsDefault"), gRM.GetString("CatalogFile"), _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Trimmed like the current path, so both compare equal afterwards and the button stays
            ' disabled until the text changes.
            defaultCatalogFile = txtCurrentCatalogFile.Text.Trim
            My.Settings.DefaultCatalogFile = defaultCatalogFile
            btnSetAsDefault.Enabled = False
        End If
    End Sub

    Private Sub txtCurrentCatalogFile_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCurrentCatalogFile.TextChanged
        currentCatalogFile = txtCurrentCatalogFile.Text.Trim
        btnSetAsDefault.Enabled = shouldSetAsDefaultButtonBeEnabled()
        CheckCatalogFileValidation()
    End Sub

End Class
