' Fills the about dialog's labels with the major.minor version, a build number from a version
' object, the process bitness and the executable's last write time, then sets up context help and,
' for Chinese, the fonts. All setup runs in the Load handler.
Option Compare Text

Imports System.IO

Public Class FormAbout

    Public VersionString As String = String.Empty
    Public BuildNumberString As String = String.Empty

    Private Sub InitializeHelpProvider()
        helpProviderAbout.HelpNamespace = frmMain.GetHelpFullFileName
        helpProviderAbout.SetHelpNavigator(Me, HelpNavigator.Topic)
        helpProviderAbout.SetHelpKeyword(Me, "Q_DAS_User_Interface_Menu_Bar.htm")
    End Sub

    Private Sub FormAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A local, not the public field; for example, version 3.2.x.x gives "3.2".
        Dim VersionString As String = String.Format("{0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Dim vi As New PcdWeldetro_ObjectLibrary.VersionInfoFromJenkins()

        'Show the version number
        Dim build As String = vi.BuildNumber.ToString()
        ' Defaults to x86 and switches to x64 only for a 64-bit process.
        Dim platform As String = "x86"

        If isWow64Application() Then
            platform = "x64"
        End If
        lblProductVersion.Text = String.Format("{0} (RC)", VersionString)
        lblBuildNumber.Text = String.Format("{0} Build # {1}", platform, build)

        'Show the build date         
        Dim aboutFile As New IO.FileInfo(Application.ExecutablePath)
        ' The executable's last write time stands in as the build date, formatted in the current
        ' culture.
        lblBuildDate.Text = aboutFile.LastWriteTime.ToString

        'Initialize the help provider
        InitializeHelpProvider()

        InitializeUIFont()

    End Sub

    Private Function isWow64Application() As Boolean
        ' Pointers are 8 bytes only in a 64-bit process, so a 32-bit process gives False even on
        ' 64-bit Windows.
        Return IntPtr.Size = 8
    End Function

    Private Sub InitializeUIFont()

        ' Option Compare Text makes this case-insensitive, so "ZH-chs" also matches.
        If modGlobalVariables.gsLanguage = "zh-CHS" Then
            Me.Font = New Font("Microsoft YaHei", 9)
            lblVersionString.Font = New Font("Microsoft YaHei", 9)
            lblBuildNumberString.Font = New Font("Microsoft YaHei", 9)
            lblBuildDateString.Font = New Font("Microsoft YaHei", 9)
            lblCopyright.Font = New Font("Microsoft YaHei", 9)
            btnClose.Font = New Font("Microsoft YaHei", 9)
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

 
End Class
