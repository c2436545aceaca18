Option Compare Text

Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports PcdWeldetro_ObjectLibrary

''' <summary>
''' Startup form. It reads the language from the registry, allows one running instance only and
''' prepares the shared data folders. After 2 seconds it shows frmMain and hides itself.
''' </summary>
Public NotInheritable Class frmSplashScreen

#Region "Variables"


    Private Shared appName As String = "Q-DAS User Interface"
    Private Shared singleMutexInstance As Mutex

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Deletes each subfolder of TemporaryFiles\Studies whose name is not listed in
    ''' OpenStudies.xml, with all its contents. If the XML yields Nothing, nothing is deleted. A
    ''' read error or a missing Studies folder ends the cleanup silently.
    ''' </summary>
    Private Sub DeleteStudyFoldersNotRegisterInOpenStudiesXml()

        Dim MyCollectionStudies As CollectionStudies

        Try
            MyCollectionStudies = CollectionStudies.XmlDeserializeStudies(FileManager.GetSystemVisibleDataPath + "\OpenStudies.xml")
            If Not MyCollectionStudies Is Nothing Then

                Dim allDirectoriesInTemporaryStudiesDir() As String = Directory.GetDirectories(FileManager.GetSystemVisibleDataPath + "\TemporaryFiles\Studies")
                For Each folder As String In allDirectoriesInTemporaryStudiesDir

                    Dim di As New DirectoryInfo(folder)
                    If Not MyCollectionStudies.Contains(di.Name) Then

                        ' A folder that cannot be deleted is skipped, so the remaining folders are
                        ' still checked.
                        Try
                            Directory.Delete(folder, True)
                        Catch ex As Exception
                        End Try

                    End If

                Next

            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Shared Function canCreateInstance() As Boolean

        Dim created As Boolean
        ' The mutex is created owned and kept in a shared field, so it stays held while the
        ' process runs. A second start gets created = False.
        singleMutexInstance = New Mutex(True, appName, created)
        Return created

    End Function


    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Registry entries or default settings
        RegistryManager.InitializeRegistryKey()
        gsLanguage = RegistryManager.GetCultureString()

        ' Set current culture (language)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(gsLanguage)
        ' The UI culture decides which language gRM returns, so it is set before the
        ' single-instance message below. InitializeUIFont also depends on gsLanguage being set.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(gsLanguage)

        ' Only one instance of the application is allowed
        If Not canCreateInstance() Then
            MessageBox.Show(gRM.GetString("sOnlyOneInstanceAllowed"), "Q-DAS Interface", MessageBoxButtons.OK)
            ' Ends the process at once with exit code -2, before the splash is shown.
            Environment.Exit(-2)
        End If

        ' Set UI Font
        InitializeUIFont()

        'Get the Version info from the Jenkins build number
        Dim versionInfoFromJenkins As New PcdWeldetro_ObjectLibrary.VersionInfoFromJenkins
        Dim my64BitInfo = "x86"
        If isWow64Application() = True Then
            my64BitInfo = "x64"
        End If
        ' The resource text of lblVersion is the format string for {0} major, {1} minor and {2}
        ' build number. The {3} appended here takes the process bitness.
        lblVersion.Text = String.Format(lblVersion.Text & " {3}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, versionInfoFromJenkins.BuildNumber, my64BitInfo)

        ' Load runs before the form is visible. Show and Refresh paint it now, because the steps
        ' below keep the UI thread busy and no paint messages are handled.
        Show()
        Refresh()

        ' reset status message before operation so the first operation is "1"
        lblStatusMessage.Text = ""
        lblStatusMessage.Refresh()


        Thread.Sleep(200)


        ' start operation of setting data directories
        lblStatusMessage.Text = (gRM.GetString("sInitializingData"))
        lblStatusMessage.Refresh()

        ' Ensure directories for system visible data, e.g. Catalogs
        ' are initialized
        InitializeDataDirectories()

        ' indicate success
        lblStatusMessage.Text = (gRM.GetString("sInitializingData") + "    OK!")
        lblStatusMessage.Refresh()


        ' everything is initialized, just wait until timer shows main form
        My.Application.SaveMySettingsOnExit = True

        ' Set the timer for 2 sec.
        MyTimer.Interval = 2000

        ' Enable the timer.
        MyTimer.Enabled = True

    End Sub


    ' Occurs when the specified timer interval has elapsed and the timer is enabled. 
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles MyTimer.Tick

        ' timer tick handler
        MyTimer.Enabled = False 'Disable the timer.

        ' The timer is stopped first so this runs only once.
        frmMain.Show() ' and show the main form

        Me.Hide() ' the splash creen is no longer needed

        ' application is running, so continue with eventhandlers on main form

    End Sub

#End Region

#Region "Functions and Procedures"


    Private Function isWow64Application() As Boolean

        ' if IntPtr size is 8 bytes, then it's a 64 bit process

        Return IntPtr.Size = 8

    End Function


    ''' <summary>
    ''' Catalogs, PredefinedValues and Settings are each filled from the installation folder only
    ''' when they do not exist yet. An existing folder never receives newly installed files. A
    ''' missing installation subfolder throws out of Load.
    ''' </summary>
    Private Sub InitializeDataDirectories()

        ' The Catalog directory is created when needed.
        ' Get the Path where the data, that is visible to all Users are stored
        Dim sourcePath As String = FileManager.GetSystemVisibleDataPath()
        If Not Directory.Exists(sourcePath) Then
            ' Create it if it does not exist
            Directory.CreateDirectory(sourcePath)
        End If

        ' Set the Catalogs Path to the global variable
        gsCatalogPath = sourcePath + "\Catalogs"
        ' Catalogs is located in the first level of the application data
        If Not Directory.Exists(gsCatalogPath) Then
            ' Create it if it does not exist
            Directory.CreateDirectory(gsCatalogPath)

            ' Copy all the catalogs here from the installation folder
            Dim catalogsInInstallationFolder As String() = Directory.GetFiles(My.Application.Info.DirectoryPath + "\Catalogs")
            For Each file As String In catalogsInInstallationFolder
                Dim fi As New FileInfo(file)
                fi.CopyTo(gsCatalogPath + "\" + FileManager.GetFileName(file))
            Next

        End If


        ' Set the PredefinedValues Path to the global variable
        gsPredefinedValuePath = sourcePath + "\PredefinedValues"
        ' The PredefinedValues
        If Not Directory.Exists(gsPredefinedValuePath) Then
            ' Create it if it does not exist
            Directory.CreateDirectory(gsPredefinedValuePath)

            ' Copy all the PredefinedValues file here from the installation folder
            Dim predefinedValuesInInstallationFolder As String() = Directory.GetFiles(My.Application.Info.DirectoryPath + "\PredefinedValues")
            For Each file As String In predefinedValuesInInstallationFolder
                Dim fi As New FileInfo(file)
                fi.CopyTo(gsPredefinedValuePath + "\" + FileManager.GetFileName(file))
            Next

        End If

        ' Set the Settings Path to the global variable
        gsGlobalSettingsPath = sourcePath + "\Settings"
        ' The Settings Folder and the basic setting files
        If Not Directory.Exists(gsGlobalSettingsPath) Then
            ' Create it if it does not exist
            Directory.CreateDirectory(gsGlobalSettingsPath)

            ' Copy all the Settings here from the installation folder
            Dim SettingsInInstallationFolder As String() = Directory.GetFiles(My.Application.Info.DirectoryPath + "\Settings")
            For Each file As String In SettingsInInstallationFolder
                Dim fi As New FileInfo(file)
                fi.CopyTo(gsGlobalSettingsPath + "\" + FileManager.GetFileName(file))
            Next

        End If

        Dim strLocalPathTemporaryFiles As String = sourcePath + "\TemporaryFiles"
        If Not Directory.Exists(strLocalPathTemporaryFiles) Then
            ' Create it if it does not exist
            Directory.CreateDirectory(strLocalPathTemporaryFiles)
        End If


        DeleteStudyFoldersNotRegisterInOpenStudiesXml()

    End Sub


    Private Sub InitializeUIFont()

        ' set customized Font for Chinese language
        If gsLanguage = "zh-CHS" Then

            lblStatusMessage.Font = New Font("Microsoft YaHei", 9)

        End If

    End Sub

#End Region

End Class
