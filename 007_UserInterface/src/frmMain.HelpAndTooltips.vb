' Shows a status-bar hint and records a help topic for each control as the pointer moves over the
' main form, and opens that topic in the compiled help file when F1 is pressed. The MouseEnter
' handlers focus the hovered control, put a localized hint from gRM into StatusMessageLabel and
' store a topic file name in the control's Tag (the menu strip keeps it in MenuStripMain.Tag). The
' HelpRequested handlers copy that Tag into HelpProviderMain as the control's help keyword.
' InitializeHelpProvider sets the file and the starting keywords, and InitializeUIFont swaps in
' Chinese fonts.
Option Compare Text

Imports System.Resources
Imports UserInterface.modGlobalVariables
Imports UserInterface.modDebug
Imports UserInterface.modUtil
Imports UserInterface.modUtilPcdApp
Imports UserInterface.modUtilPcdPP

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Full form code - Moved from Main form due to two partial form limit"

#Region "Form Menu Strip Event Methods"

    Private Sub Study_FivePieceToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Study_FivePieceToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchTo5Piece")
        ' Hovering over a menu item only records its topic; the menu strip's HelpRequested handler
        ' turns that Tag into the keyword.
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub SetupToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetupToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSetupParams")
        MenuStripMain.Tag = "Setup_for_User_Interface_Dialog_Box.htm"
    End Sub

    Private Sub ViewHelpToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewHelpToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sViewHelp")
        ' This is an empty string, not Nothing, so a help request made from here uses an empty
        ' keyword instead of the menu-bar default.
        MenuStripMain.Tag = ""
    End Sub

    Private Sub AboutToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sAboutUserInterface")
        MenuStripMain.Tag = "Q_DAS_User_Interface_Menu_Bar.htm"
    End Sub
#End Region

#Region "Form Event Methods"
    ''' <summary>
    ''' Uses the topic of the menu item hovered last, or the menu-bar page if no item has been
    ''' hovered yet.
    ''' </summary>
    Private Sub MenuStripMain_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) _
        Handles MenuStripMain.HelpRequested

        Dim sHelpFile As String = "Q_DAS_User_Interface_Menu_Bar.htm"
        If MenuStripMain.Tag IsNot Nothing Then sHelpFile = MenuStripMain.Tag.ToString()

        HelpProviderMain.SetHelpKeyword(MenuStripMain, sHelpFile)
    End Sub

    ''' <summary>
    ''' Moves focus to the control under the pointer so F1 is handled by that control, and stores
    ''' the general navigation topic for the shared HelpRequested handler.
    ''' </summary>
    Private Sub MainPanel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles lblOperatorMessage.MouseEnter, dgvKeySettings.MouseEnter, lblStatusParts.MouseEnter, _
                lblPcdStatus.MouseEnter, dgvStatusLastPart.MouseEnter, lblErrorMsg.MouseEnter

        Dim ctl As Control = DirectCast(sender, Control)
        ctl.Focus()
        ctl.Tag = "Navigating_Q-DAS_User_Interface.htm"

    End Sub

    ''' <summary>
    ''' Puts back the form's main status message when the pointer leaves a control whose MouseEnter
    ''' replaced it with a hint.
    ''' </summary>
    Private Sub MainPanel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles lblMode.MouseLeave, lblSelectMeasurementRoutine.MouseLeave, _
                btnPause_Continue.MouseLeave, btnStart.MouseLeave, btnAbort.MouseLeave, btnInterruptStudy.MouseLeave

        StatusMessageLabel.Text = MainStatusMessage

    End Sub

    Private Sub lblMode_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblMode.MouseClick
        ' e.Location is relative to lblMode, so the menu opens where the label was clicked.
        ContextMenuStripMain.Show(lblMode, e.Location)
    End Sub

    Private Sub lblMode_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMode.MouseEnter
        lblMode.Focus()
        lblMode.Tag = "Navigating_Q-DAS_User_Interface.htm"
        ' The mode label shows its own text as the hint, not a resource string.
        StatusMessageLabel.Text = lblMode.Text

    End Sub
    Private Sub lblSelectMeasurementRoutine_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSelectMeasurementRoutine.MouseEnter
        lblSelectMeasurementRoutine.Focus()
        lblSelectMeasurementRoutine.Tag = "Navigating_Q-DAS_User_Interface.htm"
        StatusMessageLabel.Text = gRM.GetString("sClickToSelectPartProgram")
    End Sub

    Private Sub btnInterruptStudy_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInterruptStudy.MouseEnter
        btnInterruptStudy.Focus()
        btnInterruptStudy.Tag = "Navigating_Q-DAS_User_Interface.htm"
        StatusMessageLabel.Text = gRM.GetString("sInterruptStudy")
    End Sub

    Private Sub btnStart_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.MouseEnter
        btnStart.Focus()
        btnStart.Tag = "Navigating_Q-DAS_User_Interface.htm"
        StatusMessageLabel.Text = gRM.GetString("sStartToMeasure")
    End Sub

    Private Sub btnPause_Continue_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPause_Continue.MouseEnter
        btnPause_Continue.Focus()
        btnPause_Continue.Tag = "Navigating_Q-DAS_User_Interface.htm"
        StatusMessageLabel.Text = gRM.GetString("sPauseContinueMeasurement")
    End Sub

    Private Sub btnAbort_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAbort.MouseEnter
        btnAbort.Focus()
        btnAbort.Tag = "Navigating_Q-DAS_User_Interface.htm"
        StatusMessageLabel.Text = gRM.GetString("sAbortMeasurement")
    End Sub

    Private Sub StatusStripMain_MouseEnter(sender As Object, e As System.EventArgs) Handles StatusStripMain.MouseEnter
        ' The status strip is not given focus here; btnStart takes it, and its Tag is pointed at
        ' the status-bar topic. F1 then goes through btnStart's HelpRequested until hovering
        ' btnStart sets its Tag back to the navigation topic.
        btnStart.Focus()
        btnStart.Tag = "Q_DAS_User_Interface_Status_Bar.htm"
    End Sub

    ''' <summary>
    ''' Sets the sender's help keyword to the topic its MouseEnter handler stored in Tag. A control
    ''' whose Tag is still Nothing keeps the keyword given in InitializeHelpProvider.
    ''' </summary>
    Private Sub MainPanel_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) _
        Handles StatusStripMain.HelpRequested, lblMode.HelpRequested, lblSelectMeasurementRoutine.HelpRequested, _
                lblOperatorMessage.HelpRequested, lblStatusParts.HelpRequested, lblPcdStatus.HelpRequested, _
                btnPause_Continue.HelpRequested, btnStart.HelpRequested, btnAbort.HelpRequested, _
                lblErrorMsg.HelpRequested, btnInterruptStudy.HelpRequested

        Dim ctl As Control = DirectCast(sender, Control)
        If (ctl.Tag IsNot Nothing) Then _
                    HelpProviderMain.SetHelpKeyword(ctl, ctl.Tag.ToString)
    End Sub

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Points HelpProviderMain at the CHM file and gives each control a Topic navigator, so a
    ''' keyword is opened as a page name inside that file. The starting keywords match the Tags the
    ''' MouseEnter handlers set later, so F1 works before anything has been hovered.
    ''' </summary>
    Private Sub InitializeHelpProvider()

        ' The help file must sit in the executable's folder; for "C:\App\UI.exe" the path becomes
        ' "C:\App\PCDMIS_WELDETRO.CHM".
        HelpProviderMain.HelpNamespace = Application.ExecutablePath.Substring(0, Application.ExecutablePath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\PCDMIS_WELDETRO.CHM"
        ' With HelpNavigator.Topic, the keyword given to SetHelpKeyword is looked up as a topic
        ' file inside the CHM, for example "Mode_Menu.htm".
        HelpProviderMain.SetHelpNavigator(Me, HelpNavigator.Topic)

        HelpProviderMain.SetHelpNavigator(MenuStripMain, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(lblMode, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(btnInterruptStudy, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(lblSelectMeasurementRoutine, HelpNavigator.Topic)

        HelpProviderMain.SetHelpNavigator(btnStart, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(btnAbort, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(btnPause_Continue, HelpNavigator.Topic)

        HelpProviderMain.SetHelpNavigator(lblOperatorMessage, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(lblStatusParts, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(lblPcdStatus, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(lblErrorMsg, HelpNavigator.Topic)

        HelpProviderMain.SetHelpNavigator(dgvKeySettings, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(dgvStatusLastPart, HelpNavigator.Topic)

        HelpProviderMain.SetHelpNavigator(StatusStripMain, HelpNavigator.Topic)

        ' Set the help keywords for this form and its controls.
        HelpProviderMain.SetHelpKeyword(Me, "")

        HelpProviderMain.SetHelpKeyword(MenuStripMain, "Q_DAS_User_Interface_Menu_Bar.htm")
        HelpProviderMain.SetHelpKeyword(lblMode, "Navigating_Q-DAS_User_Interface.htm")
        HelpProviderMain.SetHelpKeyword(btnInterruptStudy, "Navigating_Q-DAS_User_Interface.htm")
        HelpProviderMain.SetHelpKeyword(lblSelectMeasurementRoutine, "Navigating_Q-DAS_User_Interface.htm")

        HelpProviderMain.SetHelpKeyword(btnStart, "Navigating_Q-DAS_User_Interface.htm")
        HelpProviderMain.SetHelpKeyword(btnAbort, "Navigating_Q-DAS_User_Interface.htm")
        HelpProviderMain.SetHelpKeyword(btnPause_Continue, "Navigating_Q-DAS_User_Interface.htm")

        HelpProviderMain.SetHelpKeyword(lblOperatorMessage, "Navigating_Q-DAS_User_Interface.htm")
        HelpProviderMain.SetHelpKeyword(lblStatusParts, "Navigating_Q-DAS_User_Interface.htm")
        HelpProviderMain.SetHelpKeyword(lblPcdStatus, "Navigating_Q-DAS_User_Interface.htm")
        HelpProviderMain.SetHelpKeyword(lblErrorMsg, "Navigating_Q-DAS_User_Interface.htm")

        HelpProviderMain.SetHelpKeyword(dgvKeySettings, "Navigating_Q-DAS_User_Interface.htm")
        HelpProviderMain.SetHelpKeyword(dgvStatusLastPart, "Navigating_Q-DAS_User_Interface.htm")

        ' At startup the status strip shares the navigation topic; its status-bar topic is set
        ' only through btnStart's Tag on hover.
        HelpProviderMain.SetHelpKeyword(StatusStripMain, "Navigating_Q-DAS_User_Interface.htm")
    End Sub

    ''' <summary>
    ''' Only Simplified Chinese gets new fonts; other languages keep the designer fonts. The sizes
    ''' follow the layout: 18 pt for the mode label, 14 pt for the action buttons and operator
    ''' message, 12 pt for the two status labels and 9 pt for group boxes, grids and the status bar.
    ''' </summary>
    Private Sub InitializeUIFont()
        ' Option Compare Text makes this comparison case-insensitive, so "ZH-chs" also matches.
        If gsLanguage = "zh-CHS" Then
            Me.MenuStripMain.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)

            Me.gbWeldetroMode.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
            Me.lblMode.Font = New System.Drawing.Font("Microsoft YaHei", 18.0!)
            Me.btnInterruptStudy.Font = New System.Drawing.Font("Microsoft YaHei", 9)

            Me.gbPcdPP.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
            Me.lblSelectMeasurementRoutine.Font = New System.Drawing.Font("Microsoft YaHei", 14.0!)
            Me.btnStart.Font = New System.Drawing.Font("Microsoft YaHei", 14.0!)
            Me.btnPause_Continue.Font = New System.Drawing.Font("Microsoft YaHei", 14.0!)
            Me.btnAbort.Font = New System.Drawing.Font("Microsoft YaHei", 14.0!)

            Me.gbStatus.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
            Me.lblOperatorMessage.Font = New System.Drawing.Font("Microsoft YaHei", 14.0!)
            Me.lblStatusParts.Font = New System.Drawing.Font("Microsoft YaHei", 12.0!)
            Me.lblPcdStatus.Font = New System.Drawing.Font("Microsoft YaHei", 12.0!)
            Me.lblErrorMsg.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)

            Me.gbPartInfo.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
            Me.dgvKeySettings.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
            Me.dgvStatusLastPart.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)

            Me.StatusStripMain.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
            Me.StatusMessageLabel.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
            Me.StudyNameToolStripStatusLabel.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
            Me.ToolStripStatusLabelStudyName.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        End If
    End Sub

#End Region

#End Region 'Full form code - Moved from Main form due to two partial form limit

End Class
