<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetup))
        Me.gbPcdSettings = New System.Windows.Forms.GroupBox()
        Me.RadioButton_PcdVisibleFalse = New System.Windows.Forms.RadioButton()
        Me.RadioButton_PcdVisibleTrue = New System.Windows.Forms.RadioButton()
        Me.grpInterfaceSettings = New System.Windows.Forms.GroupBox()
        Me.chkCopyCADFile = New System.Windows.Forms.CheckBox()
        Me.chkTerminatePCD = New System.Windows.Forms.CheckBox()
        Me.lblGageNumber = New System.Windows.Forms.Label()
        Me.cboGageNumber = New System.Windows.Forms.ComboBox()
        Me.chkCallQiRuntimeInPP = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.MyFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel()
        Me.HelpProviderUserInterfaceSetup = New System.Windows.Forms.HelpProvider()
        Me.gbPcdSettings.SuspendLayout()
        Me.grpInterfaceSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPcdSettings
        '
        Me.gbPcdSettings.Controls.Add(Me.RadioButton_PcdVisibleFalse)
        Me.gbPcdSettings.Controls.Add(Me.RadioButton_PcdVisibleTrue)
        resources.ApplyResources(Me.gbPcdSettings, "gbPcdSettings")
        Me.gbPcdSettings.Name = "gbPcdSettings"
        Me.gbPcdSettings.TabStop = False
        '
        'RadioButton_PcdVisibleFalse
        '
        resources.ApplyResources(Me.RadioButton_PcdVisibleFalse, "RadioButton_PcdVisibleFalse")
        Me.RadioButton_PcdVisibleFalse.Name = "RadioButton_PcdVisibleFalse"
        Me.RadioButton_PcdVisibleFalse.UseVisualStyleBackColor = True
        '
        'RadioButton_PcdVisibleTrue
        '
        resources.ApplyResources(Me.RadioButton_PcdVisibleTrue, "RadioButton_PcdVisibleTrue")
        Me.RadioButton_PcdVisibleTrue.Checked = True
        Me.RadioButton_PcdVisibleTrue.Name = "RadioButton_PcdVisibleTrue"
        Me.RadioButton_PcdVisibleTrue.TabStop = True
        Me.RadioButton_PcdVisibleTrue.UseVisualStyleBackColor = True
        '
        'grpInterfaceSettings
        '
        Me.grpInterfaceSettings.Controls.Add(Me.chkCopyCADFile)
        Me.grpInterfaceSettings.Controls.Add(Me.chkTerminatePCD)
        Me.grpInterfaceSettings.Controls.Add(Me.lblGageNumber)
        Me.grpInterfaceSettings.Controls.Add(Me.cboGageNumber)
        Me.grpInterfaceSettings.Controls.Add(Me.chkCallQiRuntimeInPP)
        resources.ApplyResources(Me.grpInterfaceSettings, "grpInterfaceSettings")
        Me.grpInterfaceSettings.Name = "grpInterfaceSettings"
        Me.grpInterfaceSettings.TabStop = False
        '
        'chkCopyCADFile
        '
        resources.ApplyResources(Me.chkCopyCADFile, "chkCopyCADFile")
        Me.chkCopyCADFile.Name = "chkCopyCADFile"
        Me.chkCopyCADFile.UseVisualStyleBackColor = True
        '
        'chkTerminatePCD
        '
        resources.ApplyResources(Me.chkTerminatePCD, "chkTerminatePCD")
        Me.chkTerminatePCD.Name = "chkTerminatePCD"
        Me.chkTerminatePCD.UseVisualStyleBackColor = True
        '
        'lblGageNumber
        '
        resources.ApplyResources(Me.lblGageNumber, "lblGageNumber")
        Me.lblGageNumber.Name = "lblGageNumber"
        '
        'cboGageNumber
        '
        resources.ApplyResources(Me.cboGageNumber, "cboGageNumber")
        Me.cboGageNumber.FormattingEnabled = True
        Me.cboGageNumber.Name = "cboGageNumber"
        '
        'chkCallQiRuntimeInPP
        '
        resources.ApplyResources(Me.chkCallQiRuntimeInPP, "chkCallQiRuntimeInPP")
        Me.chkCallQiRuntimeInPP.Name = "chkCallQiRuntimeInPP"
        Me.chkCallQiRuntimeInPP.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'BottomToolStripPanel
        '
        resources.ApplyResources(Me.BottomToolStripPanel, "BottomToolStripPanel")
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'TopToolStripPanel
        '
        resources.ApplyResources(Me.TopToolStripPanel, "TopToolStripPanel")
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'RightToolStripPanel
        '
        resources.ApplyResources(Me.RightToolStripPanel, "RightToolStripPanel")
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'LeftToolStripPanel
        '
        resources.ApplyResources(Me.LeftToolStripPanel, "LeftToolStripPanel")
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'ContentPanel
        '
        resources.ApplyResources(Me.ContentPanel, "ContentPanel")
        '
        'frmSetup
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = False
        Me.Controls.Add(Me.gbPcdSettings)
        Me.Controls.Add(Me.grpInterfaceSettings)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSetup"
        Me.HelpProviderUserInterfaceSetup.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        Me.gbPcdSettings.ResumeLayout(False)
        Me.gbPcdSettings.PerformLayout()
        Me.grpInterfaceSettings.ResumeLayout(False)
        Me.grpInterfaceSettings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyFolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents gbPcdSettings As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_PcdVisibleFalse As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_PcdVisibleTrue As System.Windows.Forms.RadioButton
    Friend WithEvents grpInterfaceSettings As System.Windows.Forms.GroupBox
    Friend WithEvents chkCopyCADFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkTerminatePCD As System.Windows.Forms.CheckBox
    Friend WithEvents lblGageNumber As System.Windows.Forms.Label
    Friend WithEvents cboGageNumber As System.Windows.Forms.ComboBox
    Friend WithEvents chkCallQiRuntimeInPP As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents TopToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents RightToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents LeftToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents ContentPanel As System.Windows.Forms.ToolStripContentPanel
    Friend WithEvents HelpProviderUserInterfaceSetup As System.Windows.Forms.HelpProvider
End Class
