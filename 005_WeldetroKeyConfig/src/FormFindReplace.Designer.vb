<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFindReplace
    Inherits System.Windows.Forms.Form

    'Die Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFindReplace))
        Me.btnFindNext = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnReplace = New System.Windows.Forms.Button()
        Me.grpFindWhat = New System.Windows.Forms.GroupBox()
        Me.cboFindWhat = New System.Windows.Forms.ComboBox()
        Me.grpReplaceWith = New System.Windows.Forms.GroupBox()
        Me.cboReplaceWith = New System.Windows.Forms.ComboBox()
        Me.grpLookin = New System.Windows.Forms.GroupBox()
        Me.cboLookin = New System.Windows.Forms.ComboBox()
        Me.grpFindOptions = New System.Windows.Forms.GroupBox()
        Me.chkSearchUp = New System.Windows.Forms.CheckBox()
        Me.chkMatchWholeWord = New System.Windows.Forms.CheckBox()
        Me.chkMatchCase = New System.Windows.Forms.CheckBox()
        Me.btnReplaceAll = New System.Windows.Forms.Button()
        Me.ToolStripFindReplace = New System.Windows.Forms.ToolStrip()
        Me.QuickFindButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuickReplaceButton = New System.Windows.Forms.ToolStripButton()
        Me.HelpProviderFindReplace = New System.Windows.Forms.HelpProvider()
        Me.grpFindWhat.SuspendLayout()
        Me.grpReplaceWith.SuspendLayout()
        Me.grpLookin.SuspendLayout()
        Me.grpFindOptions.SuspendLayout()
        Me.ToolStripFindReplace.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnFindNext
        '
        resources.ApplyResources(Me.btnFindNext, "btnFindNext")
        Me.btnFindNext.Name = "btnFindNext"
        Me.btnFindNext.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnReplace
        '
        resources.ApplyResources(Me.btnReplace, "btnReplace")
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.UseVisualStyleBackColor = True
        '
        'grpFindWhat
        '
        resources.ApplyResources(Me.grpFindWhat, "grpFindWhat")
        Me.grpFindWhat.Controls.Add(Me.cboFindWhat)
        Me.grpFindWhat.Name = "grpFindWhat"
        Me.grpFindWhat.TabStop = False
        '
        'cboFindWhat
        '
        resources.ApplyResources(Me.cboFindWhat, "cboFindWhat")
        Me.cboFindWhat.FormattingEnabled = True
        Me.cboFindWhat.Name = "cboFindWhat"
        '
        'grpReplaceWith
        '
        resources.ApplyResources(Me.grpReplaceWith, "grpReplaceWith")
        Me.grpReplaceWith.Controls.Add(Me.cboReplaceWith)
        Me.grpReplaceWith.Name = "grpReplaceWith"
        Me.grpReplaceWith.TabStop = False
        '
        'cboReplaceWith
        '
        resources.ApplyResources(Me.cboReplaceWith, "cboReplaceWith")
        Me.cboReplaceWith.FormattingEnabled = True
        Me.cboReplaceWith.Name = "cboReplaceWith"
        '
        'grpLookin
        '
        resources.ApplyResources(Me.grpLookin, "grpLookin")
        Me.grpLookin.Controls.Add(Me.cboLookin)
        Me.grpLookin.Name = "grpLookin"
        Me.grpLookin.TabStop = False
        '
        'cboLookin
        '
        resources.ApplyResources(Me.cboLookin, "cboLookin")
        Me.cboLookin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLookin.FormattingEnabled = True
        Me.cboLookin.Items.AddRange(New Object() {resources.GetString("cboLookin.Items"), resources.GetString("cboLookin.Items1")})
        Me.cboLookin.Name = "cboLookin"
        '
        'grpFindOptions
        '
        resources.ApplyResources(Me.grpFindOptions, "grpFindOptions")
        Me.grpFindOptions.Controls.Add(Me.chkSearchUp)
        Me.grpFindOptions.Controls.Add(Me.chkMatchWholeWord)
        Me.grpFindOptions.Controls.Add(Me.chkMatchCase)
        Me.grpFindOptions.Name = "grpFindOptions"
        Me.grpFindOptions.TabStop = False
        '
        'chkSearchUp
        '
        resources.ApplyResources(Me.chkSearchUp, "chkSearchUp")
        Me.chkSearchUp.Name = "chkSearchUp"
        Me.chkSearchUp.UseVisualStyleBackColor = True
        '
        'chkMatchWholeWord
        '
        resources.ApplyResources(Me.chkMatchWholeWord, "chkMatchWholeWord")
        Me.chkMatchWholeWord.Name = "chkMatchWholeWord"
        Me.chkMatchWholeWord.UseVisualStyleBackColor = True
        '
        'chkMatchCase
        '
        resources.ApplyResources(Me.chkMatchCase, "chkMatchCase")
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.UseVisualStyleBackColor = True
        '
        'btnReplaceAll
        '
        resources.ApplyResources(Me.btnReplaceAll, "btnReplaceAll")
        Me.btnReplaceAll.Name = "btnReplaceAll"
        Me.btnReplaceAll.UseVisualStyleBackColor = True
        '
        'ToolStripFindReplace
        '
        Me.ToolStripFindReplace.BackColor = System.Drawing.Color.LightBlue
        Me.ToolStripFindReplace.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuickFindButton, Me.ToolStripSeparator1, Me.QuickReplaceButton})
        resources.ApplyResources(Me.ToolStripFindReplace, "ToolStripFindReplace")
        Me.ToolStripFindReplace.Name = "ToolStripFindReplace"
        '
        'QuickFindButton
        '
        Me.QuickFindButton.Checked = True
        Me.QuickFindButton.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.QuickFindButton, "QuickFindButton")
        Me.QuickFindButton.Name = "QuickFindButton"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'QuickReplaceButton
        '
        resources.ApplyResources(Me.QuickReplaceButton, "QuickReplaceButton")
        Me.QuickReplaceButton.Name = "QuickReplaceButton"
        '
        'FormFindReplace
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStripFindReplace)
        Me.Controls.Add(Me.btnReplaceAll)
        Me.Controls.Add(Me.grpFindOptions)
        Me.Controls.Add(Me.grpLookin)
        Me.Controls.Add(Me.grpReplaceWith)
        Me.Controls.Add(Me.grpFindWhat)
        Me.Controls.Add(Me.btnReplace)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnFindNext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFindReplace"
        Me.HelpProviderFindReplace.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.grpFindWhat.ResumeLayout(False)
        Me.grpReplaceWith.ResumeLayout(False)
        Me.grpLookin.ResumeLayout(False)
        Me.grpFindOptions.ResumeLayout(False)
        Me.grpFindOptions.PerformLayout()
        Me.ToolStripFindReplace.ResumeLayout(False)
        Me.ToolStripFindReplace.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnFindNext As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents grpFindWhat As System.Windows.Forms.GroupBox
    Friend WithEvents cboFindWhat As System.Windows.Forms.ComboBox
    Friend WithEvents grpReplaceWith As System.Windows.Forms.GroupBox
    Friend WithEvents cboReplaceWith As System.Windows.Forms.ComboBox
    Friend WithEvents grpLookin As System.Windows.Forms.GroupBox
    Friend WithEvents cboLookin As System.Windows.Forms.ComboBox
    Friend WithEvents grpFindOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkMatchWholeWord As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents btnReplaceAll As System.Windows.Forms.Button
    Friend WithEvents chkSearchUp As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripFindReplace As System.Windows.Forms.ToolStrip
    Friend WithEvents QuickFindButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuickReplaceButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpProviderFindReplace As System.Windows.Forms.HelpProvider
End Class
