<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAbout))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblConfiguration = New System.Windows.Forms.Label()
        Me.picConfigIcon = New System.Windows.Forms.PictureBox()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblRentedorAssocInc = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblVersionString = New System.Windows.Forms.Label()
        Me.lblBuildNumberString = New System.Windows.Forms.Label()
        Me.lblBuildDateString = New System.Windows.Forms.Label()
        Me.lblProductVersion = New System.Windows.Forms.Label()
        Me.lblBuildNumber = New System.Windows.Forms.Label()
        Me.lblBuildDate = New System.Windows.Forms.Label()
        Me.HelpProviderAbout = New System.Windows.Forms.HelpProvider()
        CType(Me.picConfigIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblConfiguration
        '
        resources.ApplyResources(Me.lblConfiguration, "lblConfiguration")
        Me.lblConfiguration.Name = "lblConfiguration"
        '
        'picConfigIcon
        '
        resources.ApplyResources(Me.picConfigIcon, "picConfigIcon")
        Me.picConfigIcon.BackColor = System.Drawing.SystemColors.Control
        Me.picConfigIcon.Name = "picConfigIcon"
        Me.picConfigIcon.TabStop = False
        '
        'lblCopyright
        '
        resources.ApplyResources(Me.lblCopyright, "lblCopyright")
        Me.lblCopyright.Name = "lblCopyright"
        '
        'lblRentedorAssocInc
        '
        resources.ApplyResources(Me.lblRentedorAssocInc, "lblRentedorAssocInc")
        Me.lblRentedorAssocInc.Name = "lblRentedorAssocInc"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lblVersionString
        '
        resources.ApplyResources(Me.lblVersionString, "lblVersionString")
        Me.lblVersionString.Name = "lblVersionString"
        '
        'lblBuildNumberString
        '
        resources.ApplyResources(Me.lblBuildNumberString, "lblBuildNumberString")
        Me.lblBuildNumberString.Name = "lblBuildNumberString"
        '
        'lblBuildDateString
        '
        resources.ApplyResources(Me.lblBuildDateString, "lblBuildDateString")
        Me.lblBuildDateString.Name = "lblBuildDateString"
        '
        'lblProductVersion
        '
        resources.ApplyResources(Me.lblProductVersion, "lblProductVersion")
        Me.lblProductVersion.Name = "lblProductVersion"
        '
        'lblBuildNumber
        '
        resources.ApplyResources(Me.lblBuildNumber, "lblBuildNumber")
        Me.lblBuildNumber.Name = "lblBuildNumber"
        '
        'lblBuildDate
        '
        resources.ApplyResources(Me.lblBuildDate, "lblBuildDate")
        Me.lblBuildDate.Name = "lblBuildDate"
        '
        'FormAbout
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblBuildDate)
        Me.Controls.Add(Me.lblBuildNumber)
        Me.Controls.Add(Me.lblProductVersion)
        Me.Controls.Add(Me.lblBuildDateString)
        Me.Controls.Add(Me.lblBuildNumberString)
        Me.Controls.Add(Me.lblVersionString)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblRentedorAssocInc)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.picConfigIcon)
        Me.Controls.Add(Me.lblConfiguration)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAbout"
        Me.ShowInTaskbar = False
        CType(Me.picConfigIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblConfiguration As System.Windows.Forms.Label
    Friend WithEvents picConfigIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblRentedorAssocInc As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblVersionString As System.Windows.Forms.Label
    Friend WithEvents lblBuildNumberString As System.Windows.Forms.Label
    Friend WithEvents lblBuildDateString As System.Windows.Forms.Label
    Friend WithEvents lblProductVersion As System.Windows.Forms.Label
    Friend WithEvents lblBuildNumber As System.Windows.Forms.Label
    Friend WithEvents lblBuildDate As System.Windows.Forms.Label
    Friend WithEvents HelpProviderAbout As System.Windows.Forms.HelpProvider
End Class
