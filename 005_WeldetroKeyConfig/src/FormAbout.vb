' Fills the About dialog on load with the assembly's major and minor version tagged as a release
' candidate, a build number from a Jenkins version-info object, the running process's bitness, and
' the executable's last write time. Help is then bound to the main form's help file, and fonts
' switch only when the language is Simplified Chinese.
Option Compare Text
Option Explicit On

Imports System
Imports System.IO
Imports System.Windows.Forms
Public Class FormAbout
    Inherits System.Windows.Forms.Form

    Private Sub InitializeUIFont()
        If gsLanguage = "zh-CHS" Then
            Me.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            lblVersionString.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            lblBuildNumberString.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            lblBuildDateString.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            lblCopyright.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            btnClose.Font = New System.Drawing.Font("Microsoft YaHei", 9)
        End If
    End Sub

    Private Sub InitializeHelpProvider()
        HelpProviderAbout.HelpNamespace = My.Forms.frmMain.GetHelpFullFileName()
        HelpProviderAbout.SetHelpNavigator(Me, HelpNavigator.Topic)
        HelpProviderAbout.SetHelpKeyword(Me, "Q_DAS_Configurator_Menu_Bar.htm")
    End Sub
    Private Sub FormAbout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim VersionNumber As String = String.Format("{0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Dim VICommClass As New PcdWeldetro_ObjectLibrary.VersionInfoFromJenkins()
        Dim buildNumber As String = VICommClass.BuildNumber.ToString()

        ' Defaults to x86, so the label reads, for example, "x64 Build # 57" only in a 64-bit
        ' process.
        Dim x64 As String = "x86"
        If Me.isWow64Application() Then
            x64 = "x64"
        End If

        lblProductVersion.Text = String.Format("{0} (RC)",
                                               VersionNumber)
        lblBuildNumber.Text = String.Format("{0} Build # {1}", x64, buildNumber)

        ' The date shown is the file's modification time, so copying or patching the executable
        ' changes it.
        Dim fi As FileInfo = New FileInfo(Application.ExecutablePath)
        lblBuildDate.Text = fi.LastWriteTime.ToString()

        InitializeHelpProvider()
        InitializeUIFont()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Function isWow64Application() As Boolean
        ' Pointers are 8 bytes only in a 64-bit process, so this tests the process bitness.
        Return (IntPtr.Size = 8)
    End Function

End Class
