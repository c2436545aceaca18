' Runs the startup sequence. It shows the version with the process bitness, reads the culture from
' the registry and applies it to the thread, then demands the configurator password before
' anything else loads. Once the password matches, it creates the shared data folders, seeds them
' from the installation folder, chooses and imports the default catalog, and arms a timer that
' later swaps the splash for the main form. Order matters: the culture must be set before any
' localized string or font is used.
Option Compare Text
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports PcdWeldetro_ObjectLibrary

'##ModelId=47CD09DF00D1
Public NotInheritable Class frmSplashScreen

    Private Sub InitializeUIFont()
        ' Only the simplified Chinese culture name gets a different status font; every other
        ' language keeps the designer font. It relies on gsLanguage having already been read from
        ' the registry.
        If gsLanguage = "zh-CHS" Then
            Me.lblStatusMessage.Font = New Font("Microsoft YaHei", 8.0!)
        End If
    End Sub

    'Loads the startup form
    'Verifies the master password
    'Initialize the Language for the whole application
    '##ModelId=47CD09DF0101
    Private Sub SplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim frmPW As FormPassword
        Dim verInfo As New VersionInfoFromJenkins
        Dim bitVersion As String = "x86"
        If isWow64Application() Then
            bitVersion = "x64"
        End If
        ' The label's designer text supplies placeholders {0} to {2} for major, minor and build,
        ' and {3} is appended here for the bitness, so a label "Version {0}.{1}.{2}" becomes for
        ' example "Version 3.2.115 x64".
        Me.lblVersion.Text = String.Format((Me.lblVersion.Text + " {3}"), My.Application.Info.Version.Major, My.Application.Info.Version.Minor, _
                                       verInfo.BuildNumber, bitVersion)

        ' The registry key is initialized before the culture string is read from it.
        Call RegistryManager.InitializeRegistryKey()
        gsLanguage = RegistryManager.GetCultureString

        ' Apply all language settings to current thread
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(gsLanguage)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(gsLanguage)

        ' set the UI font for Chinese Simplified UI
        InitializeUIFont()

        ' 以下程式碼必須放在後面作，否則會影響到語言設定
        Me.Show()
        ' The refresh and the short sleep let the splash paint before the modal password dialog
        ' blocks this thread.
        Me.Refresh()
        System.Threading.Thread.Sleep(200)

        frmPW = New FormPassword
        frmPW.txtPassword.Text = ""
        frmPW.cboUserType.SelectedIndex = 0

        Me.lblStatusMessage.Text = gRM.GetString("sVerifyingPassword")
        Me.lblStatusMessage.Refresh()

        ' Each OK press with a wrong password turns the box red and reopens the dialog; any other
        ' result, such as Cancel or closing the dialog, falls through to End, which terminates the
        ' application. The match is case-sensitive despite Option Compare Text because ignoreCase
        ' is passed as False.
        Do While frmPW.ShowDialog = Windows.Forms.DialogResult.OK
            If String.Compare(frmPW.txtPassword.Text, My.Settings.strConfiguratorPassword, False) = 0 Then GoTo PasswordVerified
            frmPW.txtPassword.BackColor = Color.Red
        Loop

        End

PasswordVerified:
        frmPW.Dispose()
        Me.lblStatusMessage.Text = gRM.GetString("sVerifyingPassword") + "    OK!"
        Me.lblStatusMessage.Refresh()

        Me.lblStatusMessage.Text = gRM.GetString("sInitializingData")
        Me.lblStatusMessage.Refresh()
        InitializeDataDirectories()
        Me.lblStatusMessage.Text = gRM.GetString("sInitializingData") + "    OK!"
        Me.lblStatusMessage.Refresh()

        ' Settings changed during startup, such as the catalog paths, are saved on exit; the timer
        ' keeps the splash up two more seconds before the main form appears.
        My.Application.MinimumSplashScreenDisplayTime = 1000
        My.Application.SaveMySettingsOnExit = True
        TimerSplash.Interval = 2000
        TimerSplash.Enabled = True

    End Sub

    Private Sub TimerSplash_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSplash.Tick

        ' Disabled first so the tick runs only once and the main form is not shown twice.
        TimerSplash.Enabled = False
        frmMain.Show()

        Me.Hide()

    End Sub
    Private Function isWow64Application() As Boolean
        ' An 8-byte pointer means a 64-bit process, shown as x64 in the version label; a 4-byte
        ' pointer leaves x86.
        Return (IntPtr.Size = 8)
    End Function

    Private Sub InitializeDataDirectories()

        Dim strSystemVisibleDataPath As String
        Dim strTempPath As String
        Dim strFileSettings As String
        Dim fi As IO.FileInfo
        Dim strFile As String
        Dim strFileDestination As String
        Dim strFiles() As String
        Dim strFilesCatalogs() As String

        strSystemVisibleDataPath = FileManager.GetSystemVisibleDataPath()
        If IO.Directory.Exists(strSystemVisibleDataPath) = False Then
            IO.Directory.CreateDirectory(strSystemVisibleDataPath)
        End If

        '- Catalog Sub directory
        If IO.Directory.Exists(strSystemVisibleDataPath + "\Catalogs") = False Then
            ' Catalogs are copied from the installation folder only when this directory is first
            ' created, so later runs keep whatever is already there.
            IO.Directory.CreateDirectory(strSystemVisibleDataPath + "\Catalogs")

            'Copy Catalog file to new application data directory
            strFilesCatalogs = System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath + "\Catalogs")
            For Each strFile In strFilesCatalogs
                fi = New System.IO.FileInfo(strFile)
                fi.CopyTo(strSystemVisibleDataPath + "\Catalogs\" + FileManager.GetFileName(strFile))
            Next
        End If

        ' Falls back to the example catalog when no default is stored or the stored file no longer
        ' exists, for example an empty setting becomes the data path plus \Catalogs\Catalog
        ' Example.dfd.
        If My.Settings.DefaultCatalogFile = "" Or Not File.Exists(My.Settings.DefaultCatalogFile) Then
            My.Settings.DefaultCatalogFile = strSystemVisibleDataPath + "\Catalogs\Catalog Example.dfd"
        End If

        ' Every start resets the current catalog to the default one.
        My.Settings.CurrentCatalogFile = My.Settings.DefaultCatalogFile

        'Set the Parsedxml files into the system visible data path, so every user read the same one
        My.Settings.ParsedCatalogXMLFilesPath = strSystemVisibleDataPath + "\Catalogs"

        'Import the default file here
        If Not My.Settings.DefaultCatalogFile = "" Then
            Try
                ' Import errors are caught and ignored, so startup goes on even when the catalog
                ' cannot be imported.
                classWeldetroMainCatalog.fctImportWeldetroCatalog(My.Settings.DefaultCatalogFile, My.Settings.ParsedCatalogXMLFilesPath)
            Catch ex As Exception
            End Try
        End If

        '- Predefined Value files
        My.Settings.strPredefinedValuePath = strSystemVisibleDataPath + "\PredefinedValues"
        If IO.Directory.Exists(My.Settings.strPredefinedValuePath) = False Then
            IO.Directory.CreateDirectory(My.Settings.strPredefinedValuePath)
        End If

        'Copy PreDefinedValue files to new application data directory
        strFiles = System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath + "\PredefinedValues")

        ' Unlike catalogs and settings, predefined value files are copied on every start with
        ' overwrite, so the installed copies replace same-named files in the data path.
        For Each strFile In strFiles
            fi = New System.IO.FileInfo(strFile)
            strFileDestination = My.Settings.strPredefinedValuePath + "\" + FileManager.GetFileName(strFile)
            fi.CopyTo(strFileDestination, True)
        Next

        '- Settings Sub directory
        strFileSettings = strSystemVisibleDataPath + "\Settings"
        ' Settings files are copied only when the folder is first created, so edited settings
        ' survive later starts.
        If IO.Directory.Exists(strFileSettings) = False Then
            IO.Directory.CreateDirectory(strFileSettings)

            'Copy general settings files to new application data directory
            strFiles = System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath + "\Settings")
            For Each strFile In strFiles
                fi = New System.IO.FileInfo(strFile)
                fi.CopyTo(strFileSettings + "\" + FileManager.GetFileName(strFile))
            Next
        End If

        '- Temporary file Sub directory
        strTempPath = strSystemVisibleDataPath + "\TemporaryFiles"
        ' This folder is only created; nothing is copied into it.
        If IO.Directory.Exists(strTempPath) = False Then
            IO.Directory.CreateDirectory(strTempPath)
        End If

    End Sub

End Class
