Option Compare Text

<System.ComponentModel.DesignerCategory("Code")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInterfaceSetup
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInterfaceSetup))
        Me.GroupBoxWeldetroFileType = New System.Windows.Forms.GroupBox
        Me.RadioButtonDfdDfx = New System.Windows.Forms.RadioButton
        Me.RadioButtonDFQ = New System.Windows.Forms.RadioButton
        Me.GroupBoxWriteMode = New System.Windows.Forms.GroupBox
        Me.RadioButtonOneFilePerJob = New System.Windows.Forms.RadioButton
        Me.RadioButtonOneFilePerMeasurement = New System.Windows.Forms.RadioButton
        Me.RadioButtonCountUp = New System.Windows.Forms.RadioButton
        Me.RadioButtonAppend = New System.Windows.Forms.RadioButton
        Me.GroupBoxFolder = New System.Windows.Forms.GroupBox
        Me.ButtonSearchDefaultFolder = New System.Windows.Forms.Button
        Me.LabelDefaultFolder = New System.Windows.Forms.Label
        Me.RadioButtonDefaultFolder = New System.Windows.Forms.RadioButton
        Me.RadioButtonUserInterface = New System.Windows.Forms.RadioButton
        Me.RadioButtonPartProgramFolder = New System.Windows.Forms.RadioButton
        Me.GroupBoxAttribute = New System.Windows.Forms.GroupBox
        Me.RadioButtonAttribute256 = New System.Windows.Forms.RadioButton
        Me.RadioButtonAttribute255 = New System.Windows.Forms.RadioButton
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.GroupBoxFileName = New System.Windows.Forms.GroupBox
        Me.grpFileNameRule = New System.Windows.Forms.GroupBox
        Me.CheckBoxUse4DigitsCounter = New System.Windows.Forms.CheckBox
        Me.ComboBoxSeparator = New System.Windows.Forms.ComboBox
        Me.ComboBoxFileName5 = New System.Windows.Forms.ComboBox
        Me.ComboBoxFileName4 = New System.Windows.Forms.ComboBox
        Me.ComboBoxFileName3 = New System.Windows.Forms.ComboBox
        Me.ComboBoxFileName2 = New System.Windows.Forms.ComboBox
        Me.ComboBoxFileName1 = New System.Windows.Forms.ComboBox
        Me.lblSeparator = New System.Windows.Forms.Label
        Me.lblFileName = New System.Windows.Forms.Label
        Me.RadioButtonTraceFileName = New System.Windows.Forms.RadioButton
        Me.RadioButtonCustomFileNameRule = New System.Windows.Forms.RadioButton
        Me.RadioButtonInterfaceFileNameRule = New System.Windows.Forms.RadioButton
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProviderInterfaceSetup = New System.Windows.Forms.HelpProvider
        Me.GroupBoxWeldetroFileType.SuspendLayout()
        Me.GroupBoxWriteMode.SuspendLayout()
        Me.GroupBoxFolder.SuspendLayout()
        Me.GroupBoxAttribute.SuspendLayout()
        Me.GroupBoxFileName.SuspendLayout()
        Me.grpFileNameRule.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxWeldetroFileType
        '
        Me.GroupBoxWeldetroFileType.Controls.Add(Me.RadioButtonDfdDfx)
        Me.GroupBoxWeldetroFileType.Controls.Add(Me.RadioButtonDFQ)
        resources.ApplyResources(Me.GroupBoxWeldetroFileType, "GroupBoxWeldetroFileType")
        Me.GroupBoxWeldetroFileType.Name = "GroupBoxWeldetroFileType"
        Me.GroupBoxWeldetroFileType.TabStop = False
        '
        'RadioButtonDfdDfx
        '
        resources.ApplyResources(Me.RadioButtonDfdDfx, "RadioButtonDfdDfx")
        Me.RadioButtonDfdDfx.Name = "RadioButtonDfdDfx"
        Me.RadioButtonDfdDfx.TabStop = True
        Me.RadioButtonDfdDfx.UseVisualStyleBackColor = True
        '
        'RadioButtonDFQ
        '
        resources.ApplyResources(Me.RadioButtonDFQ, "RadioButtonDFQ")
        Me.RadioButtonDFQ.Name = "RadioButtonDFQ"
        Me.RadioButtonDFQ.TabStop = True
        Me.RadioButtonDFQ.UseVisualStyleBackColor = True
        '
        'GroupBoxWriteMode
        '
        Me.GroupBoxWriteMode.Controls.Add(Me.RadioButtonOneFilePerJob)
        Me.GroupBoxWriteMode.Controls.Add(Me.RadioButtonOneFilePerMeasurement)
        Me.GroupBoxWriteMode.Controls.Add(Me.RadioButtonCountUp)
        Me.GroupBoxWriteMode.Controls.Add(Me.RadioButtonAppend)
        resources.ApplyResources(Me.GroupBoxWriteMode, "GroupBoxWriteMode")
        Me.GroupBoxWriteMode.Name = "GroupBoxWriteMode"
        Me.GroupBoxWriteMode.TabStop = False
        '
        'RadioButtonOneFilePerJob
        '
        resources.ApplyResources(Me.RadioButtonOneFilePerJob, "RadioButtonOneFilePerJob")
        Me.RadioButtonOneFilePerJob.Name = "RadioButtonOneFilePerJob"
        Me.RadioButtonOneFilePerJob.UseVisualStyleBackColor = True
        '
        'RadioButtonOneFilePerMeasurement
        '
        resources.ApplyResources(Me.RadioButtonOneFilePerMeasurement, "RadioButtonOneFilePerMeasurement")
        Me.RadioButtonOneFilePerMeasurement.Name = "RadioButtonOneFilePerMeasurement"
        Me.RadioButtonOneFilePerMeasurement.TabStop = True
        Me.RadioButtonOneFilePerMeasurement.UseVisualStyleBackColor = True
        '
        'RadioButtonCountUp
        '
        resources.ApplyResources(Me.RadioButtonCountUp, "RadioButtonCountUp")
        Me.RadioButtonCountUp.Name = "RadioButtonCountUp"
        Me.RadioButtonCountUp.UseVisualStyleBackColor = True
        '
        'RadioButtonAppend
        '
        resources.ApplyResources(Me.RadioButtonAppend, "RadioButtonAppend")
        Me.RadioButtonAppend.Checked = True
        Me.RadioButtonAppend.Name = "RadioButtonAppend"
        Me.RadioButtonAppend.TabStop = True
        Me.RadioButtonAppend.UseVisualStyleBackColor = True
        '
        'GroupBoxFolder
        '
        resources.ApplyResources(Me.GroupBoxFolder, "GroupBoxFolder")
        Me.GroupBoxFolder.Controls.Add(Me.ButtonSearchDefaultFolder)
        Me.GroupBoxFolder.Controls.Add(Me.LabelDefaultFolder)
        Me.GroupBoxFolder.Controls.Add(Me.RadioButtonDefaultFolder)
        Me.GroupBoxFolder.Controls.Add(Me.RadioButtonUserInterface)
        Me.GroupBoxFolder.Controls.Add(Me.RadioButtonPartProgramFolder)
        Me.GroupBoxFolder.Name = "GroupBoxFolder"
        Me.GroupBoxFolder.TabStop = False
        '
        'ButtonSearchDefaultFolder
        '
        resources.ApplyResources(Me.ButtonSearchDefaultFolder, "ButtonSearchDefaultFolder")
        Me.ButtonSearchDefaultFolder.Name = "ButtonSearchDefaultFolder"
        Me.ButtonSearchDefaultFolder.UseVisualStyleBackColor = True
        '
        'LabelDefaultFolder
        '
        resources.ApplyResources(Me.LabelDefaultFolder, "LabelDefaultFolder")
        Me.LabelDefaultFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelDefaultFolder.Name = "LabelDefaultFolder"
        '
        'RadioButtonDefaultFolder
        '
        resources.ApplyResources(Me.RadioButtonDefaultFolder, "RadioButtonDefaultFolder")
        Me.RadioButtonDefaultFolder.Name = "RadioButtonDefaultFolder"
        Me.RadioButtonDefaultFolder.UseVisualStyleBackColor = True
        '
        'RadioButtonUserInterface
        '
        resources.ApplyResources(Me.RadioButtonUserInterface, "RadioButtonUserInterface")
        Me.RadioButtonUserInterface.Name = "RadioButtonUserInterface"
        Me.RadioButtonUserInterface.UseVisualStyleBackColor = True
        '
        'RadioButtonPartProgramFolder
        '
        resources.ApplyResources(Me.RadioButtonPartProgramFolder, "RadioButtonPartProgramFolder")
        Me.RadioButtonPartProgramFolder.Checked = True
        Me.RadioButtonPartProgramFolder.Name = "RadioButtonPartProgramFolder"
        Me.RadioButtonPartProgramFolder.TabStop = True
        Me.RadioButtonPartProgramFolder.UseVisualStyleBackColor = True
        '
        'GroupBoxAttribute
        '
        Me.GroupBoxAttribute.Controls.Add(Me.RadioButtonAttribute256)
        Me.GroupBoxAttribute.Controls.Add(Me.RadioButtonAttribute255)
        resources.ApplyResources(Me.GroupBoxAttribute, "GroupBoxAttribute")
        Me.GroupBoxAttribute.Name = "GroupBoxAttribute"
        Me.GroupBoxAttribute.TabStop = False
        '
        'RadioButtonAttribute256
        '
        resources.ApplyResources(Me.RadioButtonAttribute256, "RadioButtonAttribute256")
        Me.RadioButtonAttribute256.Name = "RadioButtonAttribute256"
        Me.RadioButtonAttribute256.UseVisualStyleBackColor = True
        '
        'RadioButtonAttribute255
        '
        resources.ApplyResources(Me.RadioButtonAttribute255, "RadioButtonAttribute255")
        Me.RadioButtonAttribute255.Checked = True
        Me.RadioButtonAttribute255.Name = "RadioButtonAttribute255"
        Me.RadioButtonAttribute255.TabStop = True
        Me.RadioButtonAttribute255.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'GroupBoxFileName
        '
        Me.GroupBoxFileName.Controls.Add(Me.grpFileNameRule)
        Me.GroupBoxFileName.Controls.Add(Me.RadioButtonTraceFileName)
        Me.GroupBoxFileName.Controls.Add(Me.RadioButtonCustomFileNameRule)
        Me.GroupBoxFileName.Controls.Add(Me.RadioButtonInterfaceFileNameRule)
        resources.ApplyResources(Me.GroupBoxFileName, "GroupBoxFileName")
        Me.GroupBoxFileName.Name = "GroupBoxFileName"
        Me.GroupBoxFileName.TabStop = False
        '
        'grpFileNameRule
        '
        Me.grpFileNameRule.Controls.Add(Me.CheckBoxUse4DigitsCounter)
        Me.grpFileNameRule.Controls.Add(Me.ComboBoxSeparator)
        Me.grpFileNameRule.Controls.Add(Me.ComboBoxFileName5)
        Me.grpFileNameRule.Controls.Add(Me.ComboBoxFileName4)
        Me.grpFileNameRule.Controls.Add(Me.ComboBoxFileName3)
        Me.grpFileNameRule.Controls.Add(Me.ComboBoxFileName2)
        Me.grpFileNameRule.Controls.Add(Me.ComboBoxFileName1)
        Me.grpFileNameRule.Controls.Add(Me.lblSeparator)
        Me.grpFileNameRule.Controls.Add(Me.lblFileName)
        resources.ApplyResources(Me.grpFileNameRule, "grpFileNameRule")
        Me.grpFileNameRule.Name = "grpFileNameRule"
        Me.grpFileNameRule.TabStop = False
        '
        'CheckBoxUse4DigitsCounter
        '
        resources.ApplyResources(Me.CheckBoxUse4DigitsCounter, "CheckBoxUse4DigitsCounter")
        Me.CheckBoxUse4DigitsCounter.Name = "CheckBoxUse4DigitsCounter"
        Me.CheckBoxUse4DigitsCounter.UseVisualStyleBackColor = True
        '
        'ComboBoxSeparator
        '
        Me.ComboBoxSeparator.FormattingEnabled = True
        Me.ComboBoxSeparator.Items.AddRange(New Object() {resources.GetString("ComboBoxSeparator.Items"), resources.GetString("ComboBoxSeparator.Items1"), resources.GetString("ComboBoxSeparator.Items2"), resources.GetString("ComboBoxSeparator.Items3"), resources.GetString("ComboBoxSeparator.Items4"), resources.GetString("ComboBoxSeparator.Items5"), resources.GetString("ComboBoxSeparator.Items6")})
        resources.ApplyResources(Me.ComboBoxSeparator, "ComboBoxSeparator")
        Me.ComboBoxSeparator.Name = "ComboBoxSeparator"
        '
        'ComboBoxFileName5
        '
        Me.ComboBoxFileName5.DropDownWidth = 200
        Me.ComboBoxFileName5.FormattingEnabled = True
        Me.ComboBoxFileName5.Items.AddRange(New Object() {resources.GetString("ComboBoxFileName5.Items"), resources.GetString("ComboBoxFileName5.Items1"), resources.GetString("ComboBoxFileName5.Items2"), resources.GetString("ComboBoxFileName5.Items3"), resources.GetString("ComboBoxFileName5.Items4"), resources.GetString("ComboBoxFileName5.Items5")})
        resources.ApplyResources(Me.ComboBoxFileName5, "ComboBoxFileName5")
        Me.ComboBoxFileName5.Name = "ComboBoxFileName5"
        '
        'ComboBoxFileName4
        '
        Me.ComboBoxFileName4.DropDownWidth = 200
        Me.ComboBoxFileName4.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxFileName4, "ComboBoxFileName4")
        Me.ComboBoxFileName4.Items.AddRange(New Object() {resources.GetString("ComboBoxFileName4.Items"), resources.GetString("ComboBoxFileName4.Items1"), resources.GetString("ComboBoxFileName4.Items2"), resources.GetString("ComboBoxFileName4.Items3"), resources.GetString("ComboBoxFileName4.Items4"), resources.GetString("ComboBoxFileName4.Items5")})
        Me.ComboBoxFileName4.Name = "ComboBoxFileName4"
        '
        'ComboBoxFileName3
        '
        Me.ComboBoxFileName3.DropDownWidth = 200
        Me.ComboBoxFileName3.FormattingEnabled = True
        Me.ComboBoxFileName3.Items.AddRange(New Object() {resources.GetString("ComboBoxFileName3.Items"), resources.GetString("ComboBoxFileName3.Items1"), resources.GetString("ComboBoxFileName3.Items2"), resources.GetString("ComboBoxFileName3.Items3"), resources.GetString("ComboBoxFileName3.Items4"), resources.GetString("ComboBoxFileName3.Items5")})
        resources.ApplyResources(Me.ComboBoxFileName3, "ComboBoxFileName3")
        Me.ComboBoxFileName3.Name = "ComboBoxFileName3"
        '
        'ComboBoxFileName2
        '
        Me.ComboBoxFileName2.DropDownWidth = 200
        Me.ComboBoxFileName2.FormattingEnabled = True
        Me.ComboBoxFileName2.Items.AddRange(New Object() {resources.GetString("ComboBoxFileName2.Items"), resources.GetString("ComboBoxFileName2.Items1"), resources.GetString("ComboBoxFileName2.Items2"), resources.GetString("ComboBoxFileName2.Items3"), resources.GetString("ComboBoxFileName2.Items4"), resources.GetString("ComboBoxFileName2.Items5")})
        resources.ApplyResources(Me.ComboBoxFileName2, "ComboBoxFileName2")
        Me.ComboBoxFileName2.Name = "ComboBoxFileName2"
        '
        'ComboBoxFileName1
        '
        Me.ComboBoxFileName1.DropDownWidth = 200
        Me.ComboBoxFileName1.FormattingEnabled = True
        Me.ComboBoxFileName1.Items.AddRange(New Object() {resources.GetString("ComboBoxFileName1.Items"), resources.GetString("ComboBoxFileName1.Items1"), resources.GetString("ComboBoxFileName1.Items2"), resources.GetString("ComboBoxFileName1.Items3"), resources.GetString("ComboBoxFileName1.Items4"), resources.GetString("ComboBoxFileName1.Items5")})
        resources.ApplyResources(Me.ComboBoxFileName1, "ComboBoxFileName1")
        Me.ComboBoxFileName1.Name = "ComboBoxFileName1"
        '
        'lblSeparator
        '
        resources.ApplyResources(Me.lblSeparator, "lblSeparator")
        Me.lblSeparator.Name = "lblSeparator"
        '
        'lblFileName
        '
        resources.ApplyResources(Me.lblFileName, "lblFileName")
        Me.lblFileName.Name = "lblFileName"
        '
        'RadioButtonTraceFileName
        '
        resources.ApplyResources(Me.RadioButtonTraceFileName, "RadioButtonTraceFileName")
        Me.RadioButtonTraceFileName.Name = "RadioButtonTraceFileName"
        Me.RadioButtonTraceFileName.TabStop = True
        Me.RadioButtonTraceFileName.UseVisualStyleBackColor = True
        '
        'RadioButtonCustomFileNameRule
        '
        resources.ApplyResources(Me.RadioButtonCustomFileNameRule, "RadioButtonCustomFileNameRule")
        Me.RadioButtonCustomFileNameRule.Name = "RadioButtonCustomFileNameRule"
        Me.RadioButtonCustomFileNameRule.UseVisualStyleBackColor = True
        '
        'RadioButtonInterfaceFileNameRule
        '
        resources.ApplyResources(Me.RadioButtonInterfaceFileNameRule, "RadioButtonInterfaceFileNameRule")
        Me.RadioButtonInterfaceFileNameRule.Checked = True
        Me.RadioButtonInterfaceFileNameRule.Name = "RadioButtonInterfaceFileNameRule"
        Me.RadioButtonInterfaceFileNameRule.TabStop = True
        Me.RadioButtonInterfaceFileNameRule.UseVisualStyleBackColor = True
        '
        'frmInterfaceSetup
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxAttribute)
        Me.Controls.Add(Me.GroupBoxWeldetroFileType)
        Me.Controls.Add(Me.GroupBoxFolder)
        Me.Controls.Add(Me.GroupBoxWriteMode)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBoxFileName)
        Me.Controls.Add(Me.ButtonOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInterfaceSetup"
        Me.HelpProviderInterfaceSetup.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.GroupBoxWeldetroFileType.ResumeLayout(False)
        Me.GroupBoxWeldetroFileType.PerformLayout()
        Me.GroupBoxWriteMode.ResumeLayout(False)
        Me.GroupBoxWriteMode.PerformLayout()
        Me.GroupBoxFolder.ResumeLayout(False)
        Me.GroupBoxFolder.PerformLayout()
        Me.GroupBoxAttribute.ResumeLayout(False)
        Me.GroupBoxAttribute.PerformLayout()
        Me.GroupBoxFileName.ResumeLayout(False)
        Me.GroupBoxFileName.PerformLayout()
        Me.grpFileNameRule.ResumeLayout(False)
        Me.grpFileNameRule.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents GroupBoxFolder As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxFileName As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonDefaultFolder As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonUserInterface As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonPartProgramFolder As System.Windows.Forms.RadioButton
    Friend WithEvents LabelDefaultFolder As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ButtonSearchDefaultFolder As System.Windows.Forms.Button
    Friend WithEvents GroupBoxAttribute As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonAttribute256 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAttribute255 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxWriteMode As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonOneFilePerJob As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonOneFilePerMeasurement As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCountUp As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAppend As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCustomFileNameRule As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonInterfaceFileNameRule As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RadioButtonTraceFileName As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxWeldetroFileType As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonDfdDfx As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDFQ As System.Windows.Forms.RadioButton
    Friend WithEvents grpFileNameRule As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxSeparator As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFileName5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFileName4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFileName3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFileName2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFileName1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSeparator As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents CheckBoxUse4DigitsCounter As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProviderInterfaceSetup As System.Windows.Forms.HelpProvider
End Class
