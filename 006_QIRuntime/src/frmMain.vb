Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Globalization

Imports PCDLRN
Imports PcdWeldetro_ObjectLibrary

<System.ComponentModel.DesignerCategory("Code")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Menu Modul Declarations Section"

    Dim intDimCounter As Integer
    Dim intDecimalPlaces As Integer
    Dim bInDimensionBlock As Boolean
    Dim intUidHigh As Integer
    Dim intUidLo As Integer
    Dim sMeasuringDateTime As String
    Dim sStartupPath As String

    Dim intDimensionType As Integer
    Dim isReadTemperatureCommand As Boolean

    Dim bExecutionIsCompleted As Boolean
    Dim bSuccessfulExecution As Boolean

    Dim minTolShowNeg As Integer
    ''' <summary>
    ''' This default is replaced during Load by the result of IsTempCompCelsius.
    ''' </summary>
    Dim isTemperatureUnitCelsius As Boolean = True
    ''' <summary>
    ''' Output encoding stays UTF8 unless an /encoding: argument selects another.
    ''' </summary>
    Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8

    ''' <summary>
    ''' Starts as "Idle" and is Friend rather than Private, so code elsewhere in the assembly can
    ''' read or replace it.
    ''' </summary>
    Friend strMessage As String = "Idle"
    ''' <summary>
    ''' Load sets this to Nothing. Every write to it in Load is guarded by a Nothing check, so a
    ''' missing log never throws.
    ''' </summary>
    Friend logWriter As System.IO.StreamWriter

    ''' <summary>
    ''' WithEvents lets Handles clauses on this form bind to the PC-DMIS application events through
    ''' this field.
    ''' </summary>
    Private WithEvents PcdAppEvents As ApplicationObjectEvents

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' MyBase.Dispose sits in the Finally block, so the base form still releases its handle
        ' even if disposing the component container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerExecutionEnd = New System.Windows.Forms.Timer(Me.components)
        Me.btnHide = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.grpStatus = New System.Windows.Forms.GroupBox()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.chkTopMost = New System.Windows.Forms.CheckBox()
        Me.TimerUpdateMessage = New System.Windows.Forms.Timer(Me.components)
        Me.lblCfgXmlFile = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.grpInformation = New System.Windows.Forms.GroupBox()
        Me.txtTargetFolder = New System.Windows.Forms.TextBox()
        Me.lblTargetFolder = New System.Windows.Forms.Label()
        Me.txtStudyMode = New System.Windows.Forms.TextBox()
        Me.txtCfgFile = New System.Windows.Forms.TextBox()
        Me.txtPartProgram = New System.Windows.Forms.TextBox()
        Me.lblPartProgram = New System.Windows.Forms.Label()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.grpStatus.SuspendLayout()
        Me.grpInformation.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.NotifyIcon1, "NotifyIcon1")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreToolStripMenuItem, Me.ToolStripMenuItem2, Me.ToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'RestoreToolStripMenuItem
        '
        Me.RestoreToolStripMenuItem.Name = "RestoreToolStripMenuItem"
        resources.ApplyResources(Me.RestoreToolStripMenuItem, "RestoreToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'btnHide
        '
        resources.ApplyResources(Me.btnHide, "btnHide")
        Me.btnHide.Name = "btnHide"
        Me.btnHide.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        resources.ApplyResources(Me.lblMessage, "lblMessage")
        Me.lblMessage.Name = "lblMessage"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'grpStatus
        '
        resources.ApplyResources(Me.grpStatus, "grpStatus")
        Me.grpStatus.Controls.Add(Me.lblMessage)
        Me.grpStatus.Controls.Add(Me.ProgressBar1)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.TabStop = False
        '
        'btnExit
        '
        resources.ApplyResources(Me.btnExit, "btnExit")
        Me.btnExit.Name = "btnExit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'chkTopMost
        '
        resources.ApplyResources(Me.chkTopMost, "chkTopMost")
        Me.chkTopMost.Name = "chkTopMost"
        Me.chkTopMost.UseVisualStyleBackColor = True
        '
        'lblCfgXmlFile
        '
        resources.ApplyResources(Me.lblCfgXmlFile, "lblCfgXmlFile")
        Me.lblCfgXmlFile.Name = "lblCfgXmlFile"
        '
        'lblMode
        '
        resources.ApplyResources(Me.lblMode, "lblMode")
        Me.lblMode.Name = "lblMode"
        '
        'grpInformation
        '
        resources.ApplyResources(Me.grpInformation, "grpInformation")
        Me.grpInformation.Controls.Add(Me.txtTargetFolder)
        Me.grpInformation.Controls.Add(Me.lblTargetFolder)
        Me.grpInformation.Controls.Add(Me.txtStudyMode)
        Me.grpInformation.Controls.Add(Me.txtCfgFile)
        Me.grpInformation.Controls.Add(Me.txtPartProgram)
        Me.grpInformation.Controls.Add(Me.lblPartProgram)
        Me.grpInformation.Controls.Add(Me.lblCfgXmlFile)
        Me.grpInformation.Controls.Add(Me.lblMode)
        Me.grpInformation.Name = "grpInformation"
        Me.grpInformation.TabStop = False
        '
        'txtTargetFolder
        '
        resources.ApplyResources(Me.txtTargetFolder, "txtTargetFolder")
        Me.txtTargetFolder.Name = "txtTargetFolder"
        Me.txtTargetFolder.ReadOnly = True
        '
        'lblTargetFolder
        '
        resources.ApplyResources(Me.lblTargetFolder, "lblTargetFolder")
        Me.lblTargetFolder.Name = "lblTargetFolder"
        '
        'txtStudyMode
        '
        resources.ApplyResources(Me.txtStudyMode, "txtStudyMode")
        Me.txtStudyMode.Name = "txtStudyMode"
        Me.txtStudyMode.ReadOnly = True
        '
        'txtCfgFile
        '
        resources.ApplyResources(Me.txtCfgFile, "txtCfgFile")
        Me.txtCfgFile.Name = "txtCfgFile"
        Me.txtCfgFile.ReadOnly = True
        '
        'txtPartProgram
        '
        resources.ApplyResources(Me.txtPartProgram, "txtPartProgram")
        Me.txtPartProgram.Name = "txtPartProgram"
        Me.txtPartProgram.ReadOnly = True
        '
        'lblPartProgram
        '
        resources.ApplyResources(Me.lblPartProgram, "lblPartProgram")
        Me.lblPartProgram.Name = "lblPartProgram"
        '
        'btnCreate
        '
        resources.ApplyResources(Me.btnCreate, "btnCreate")
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.grpStatus)
        Me.Controls.Add(Me.grpInformation)
        Me.Controls.Add(Me.chkTopMost)
        Me.Controls.Add(Me.btnHide)
        Me.Controls.Add(Me.btnExit)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.grpStatus.ResumeLayout(False)
        Me.grpStatus.PerformLayout()
        Me.grpInformation.ResumeLayout(False)
        Me.grpInformation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The interval and the start of this timer are set in Load, not in the designer code.
    ''' </summary>
    Friend WithEvents TimerExecutionEnd As System.Windows.Forms.Timer
    Friend WithEvents btnHide As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents RestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents chkTopMost As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Load sets this timer to 100 ms, five times as often as TimerExecutionEnd.
    ''' </summary>
    Friend WithEvents TimerUpdateMessage As System.Windows.Forms.Timer
    Friend WithEvents lblCfgXmlFile As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents grpInformation As System.Windows.Forms.GroupBox
    Friend WithEvents txtStudyMode As System.Windows.Forms.TextBox
    Friend WithEvents txtCfgFile As System.Windows.Forms.TextBox
    Friend WithEvents txtPartProgram As System.Windows.Forms.TextBox
    Friend WithEvents lblPartProgram As System.Windows.Forms.Label
    Friend WithEvents txtTargetFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblTargetFolder As System.Windows.Forms.Label
    Friend WithEvents btnCreate As System.Windows.Forms.Button

    Public Sub New()
        ' gsLanguage is global, and InitializeUiFont reads it again later. New CultureInfo throws
        ' if the registry returns a name that is not a recognized culture, which would stop the
        ' form from being built.
        gsLanguage = RegistryManager.GetCultureString()
        ' The culture is set before InitializeComponent because ApplyResources reads the localized
        ' resources for the current UI culture. Setting it after this call would leave the form in
        ' the default language.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(gsLanguage)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(gsLanguage)
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds a separate 9-point Font object for the form and for each listed control. Controls not
    ''' listed here keep their inherited or resource font.
    ''' </summary>
    Private Sub InitializeUiFont()
        ' Only the zh-CHS culture replaces the resource fonts. Every other culture keeps the fonts
        ' applied by InitializeComponent.
        If (gsLanguage = "zh-CHS") Then
            Me.Font = New Font("Microsoft YaHei", 9)
            Me.grpStatus.Font = New Font("Microsoft YaHei", 9)
            Me.lblMessage.Font = New Font("Microsoft YaHei", 9)
            Me.grpInformation.Font = New Font("Microsoft YaHei", 9)
            Me.lblPartProgram.Font = New Font("Microsoft YaHei", 9)
            Me.txtPartProgram.Font = New Font("Microsoft YaHei", 9)
            Me.lblCfgXmlFile.Font = New Font("Microsoft YaHei", 9)
            Me.txtCfgFile.Font = New Font("Microsoft YaHei", 9)
            Me.lblMode.Font = New Font("Microsoft YaHei", 9)
            Me.txtStudyMode.Font = New Font("Microsoft YaHei", 9)
            Me.lblTargetFolder.Font = New Font("Microsoft YaHei", 9)
            Me.txtTargetFolder.Font = New Font("Microsoft YaHei", 9)
            Me.btnCreate.Font = New Font("Microsoft YaHei", 9)
            Me.btnHide.Font = New Font("Microsoft YaHei", 9)
            Me.btnExit.Font = New Font("Microsoft YaHei", 9)
        End If
    End Sub

#Region "Init General..."

    ''' <summary>
    ''' The order matters: validate and store the arguments, then load the configuration, then
    ''' connect to PC-DMIS, fill the fields, start the timers, and only then run the optional single
    ''' offline generation.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.Resources.WELDETRO
        ' The window starts minimized and is kept out of the taskbar, so the tray icon is the
        ' visible entry point.
        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
        ' Keeps the executable folder for later path building.
        sStartupPath = System.Windows.Forms.Application.StartupPath
        logWriter = Nothing
        ' Reset on every load so no value from an earlier state survives.
        intDimensionType = -1

        If Not logWriter Is Nothing Then
            logWriter.WriteLine("QI_Runtime is starting..." + DateTime.Now.ToString)
        End If

        ' Application.Exit only asks the message loop to close and then returns. Exit Sub is what
        ' stops the rest of Load from running. This failure path exits without its own message
        ' box, unlike the next check.
        If Not VerifyCommandArguments() Then
            System.Windows.Forms.Application.Exit()
            Exit Sub
        End If

        If Not SaveCommandArguments() Then
            MessageBox.Show(My.Application.Info.AssemblyName + vbCrLf + vbCrLf + gRM.GetString("sBadCommandArguments"), "frmMain_Load", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)

            System.Windows.Forms.Application.Exit()
            Exit Sub
        End If

        ' An empty first argument leaves gWeldetroDataFileName at the value it already held.
        If gCmdLineArgs(0) <> "" Then
            gWeldetroDataFileName = gCmdLineArgs(0)
        End If

        For Each Arg As String In gCmdLineArgs
            Dim argName As String = Arg.Trim
            ' Options of the form /encoding:NAME are matched without regard to case. Unknown names
            ' fall back to UTF8, and when the option is given more than once the last one wins.
            If (argName.Length >= "/encoding:".Length AndAlso argName.Substring(0, "/encoding:".Length).ToUpper = "/ENCODING:") Then
                Dim temp As String
                ' For example, "/Encoding:unicode" passes the 10-character prefix test. The
                ' remainder, "unicode", is upper-cased to "UNICODE" and selects Encoding.Unicode.
                temp = argName.Substring("/encoding:".Length, argName.Length - "/encoding:".Length).ToUpper
                If (temp = "UTF7") Then
                    encoding = System.Text.Encoding.UTF7
                ElseIf (temp = "UTF8") Then
                    encoding = System.Text.Encoding.UTF8
                ElseIf (temp = "UNICODE") Then
                    encoding = System.Text.Encoding.Unicode
                ElseIf (temp = "ASCII") Then
                    encoding = System.Text.Encoding.ASCII
                ElseIf (temp = "ANSI") Then
                    ' Encoding.Default is the system's active ANSI code page, so the output bytes
                    ' depend on the machine's regional settings.
                    encoding = System.Text.Encoding.Default
                Else
                    encoding = System.Text.Encoding.UTF8
                End If
            End If
        Next
        ' All later export settings, including the key field list on the next line, come from this
        ' deserialized configuration.
        gWeldetroDataList = classWeldetroData.XmlDeserializeWeldetroData(gWeldetroDataFileName)
        ' Reading KeyFieldSettings throws if deserialization returned Nothing, because there is no
        ' check between the two lines.
        gMyKeyList = gWeldetroDataList.KeyFieldSettings
        'Activate PCD Application Object Events
        If Not EnablePcdAppObjEvents() Then
            If Not logWriter Is Nothing Then
                logWriter.WriteLine("[Exception Message]: " + My.Application.Info.AssemblyName + vbCrLf + vbCrLf + _
                                "Unable to activate PCDLRN.ApplicationObjectEvents.")
                ' The log is closed before End, because End terminates the process without running
                ' cleanup that would flush the buffered writer.
                logWriter.Close()
            End If
            ' After this message, End stops the process at once, so no later Load steps or form
            ' closing code run.
            MessageBox.Show(My.Application.Info.AssemblyName + vbCrLf + vbCrLf + gRM.GetString("sUnableToActivatePcdmis"), "frmMain_Load", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        ' The arguments are positional: 0 is the configuration file, 1 is the study mode and 2 is
        ' the target folder.
        txtCfgFile.Text = gCmdLineArgs(0)
        txtStudyMode.Text = gCmdLineArgs(1)
        ' The part program name is read only after the PC-DMIS events were activated successfully.
        ' A failure there ends the process before this line.
        txtPartProgram.Text = gPcdPart.FullName
        txtTargetFolder.Text = gCmdLineArgs(2)
        ' The stamp takes the form day.month.year, then a slash, then 24-hour
        ' hours:minutes:seconds.
        sMeasuringDateTime = Now().ToString("dd.MM.yyyy") + "/" + Now().ToString("HH:mm:ss")

        ' Output precision starts at the global default display precision.
        intDecimalPlaces = gPcdDisplayPrecisionDefault
        ' 0 is passed as the fallback value for the MinusTolShowNeg option.
        minTolShowNeg = gPcdApp.GetRegistryInt("Option", "MinusTolShowNeg", 0)
        ' Replaces the Celsius default of the field with the result of the PC-DMIS query.
        isTemperatureUnitCelsius = IsTempCompCelsius()

        '------Offline Generation of GD&T software specific WELDETRO file------
        TimerExecutionEnd.Interval = 500
        ' Windows Forms timers tick on the UI thread. So neither timer fires until Load returns
        ' and the message loop runs, and any work done synchronously below in Load finishes before
        ' the first tick.
        TimerExecutionEnd.Enabled = True
        TimerUpdateMessage.Interval = 100
        TimerUpdateMessage.Enabled = True

        ' A fourth argument of /once or /offline, in any case, runs a single offline generation.
        ' The AndAlso guard stops gCmdLineArgs(3) from being read when fewer than four arguments
        ' are present.
        If (gCmdLineArgs.Length > 3 AndAlso (gCmdLineArgs(3).ToLower = "/once" Or _
              gCmdLineArgs(3).ToLower = "/offline")) Then

            ' The offline generation runs synchronously inside Load. Because no Exit Sub follows
            ' Application.Exit, InitializeUiFont still runs before the form closes.
            GenerateWeldetroAsciiFileOffline()
            System.Windows.Forms.Application.Exit()
        End If

        ' The font change is applied last. Once InitializeComponent has applied the resources,
        ' only controls changed here differ from them.
        InitializeUiFont()
    End Sub

#Region "Display of Info Box..."

#End Region

#End Region

End Class
