<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplashScreen))
        Me.MyTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblApplicationTitle = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblStatusMessage = New System.Windows.Forms.Label()
        Me.panelSplash = New System.Windows.Forms.Panel()
        Me.panelSplash.SuspendLayout()
        Me.SuspendLayout()
        '
        'MyTimer
        '
        Me.MyTimer.Interval = 2000
        '
        'lblApplicationTitle
        '
        resources.ApplyResources(Me.lblApplicationTitle, "lblApplicationTitle")
        Me.lblApplicationTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblApplicationTitle.ForeColor = System.Drawing.Color.OliveDrab
        Me.lblApplicationTitle.Name = "lblApplicationTitle"
        '
        'lblVersion
        '
        resources.ApplyResources(Me.lblVersion, "lblVersion")
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.ForeColor = System.Drawing.Color.OliveDrab
        Me.lblVersion.Name = "lblVersion"
        '
        'lblStatusMessage
        '
        resources.ApplyResources(Me.lblStatusMessage, "lblStatusMessage")
        Me.lblStatusMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusMessage.ForeColor = System.Drawing.Color.OliveDrab
        Me.lblStatusMessage.Name = "lblStatusMessage"
        '
        'panelSplash
        '
        resources.ApplyResources(Me.panelSplash, "panelSplash")
        Me.panelSplash.Controls.Add(Me.lblStatusMessage)
        Me.panelSplash.Controls.Add(Me.lblVersion)
        Me.panelSplash.Controls.Add(Me.lblApplicationTitle)
        Me.panelSplash.Name = "panelSplash"
        '
        'frmSplashScreen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.panelSplash)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplashScreen"
        Me.ShowInTaskbar = False
        Me.panelSplash.ResumeLayout(False)
        Me.panelSplash.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyTimer As System.Windows.Forms.Timer
    Friend WithEvents lblApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblStatusMessage As System.Windows.Forms.Label
    Friend WithEvents panelSplash As System.Windows.Forms.Panel
End Class
