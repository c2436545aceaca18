<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefinedFieldContents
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDefinedFieldContents))
        Me.grpDefinedFieldContents = New System.Windows.Forms.GroupBox()
        Me.listKeys = New System.Windows.Forms.ListBox()
        Me.grpValueDescription = New System.Windows.Forms.GroupBox()
        Me.lblSelectedKey = New System.Windows.Forms.Label()
        Me.dgvPredefinedValues = New System.Windows.Forms.DataGridView()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollectionDefinedFieldContentsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.HelpProviderPredefinedValueSetup = New System.Windows.Forms.HelpProvider()
        Me.grpDefinedFieldContents.SuspendLayout()
        Me.grpValueDescription.SuspendLayout()
        CType(Me.dgvPredefinedValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.CollectionDefinedFieldContentsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpDefinedFieldContents
        '
        Me.grpDefinedFieldContents.Controls.Add(Me.listKeys)
        resources.ApplyResources(Me.grpDefinedFieldContents, "grpDefinedFieldContents")
        Me.grpDefinedFieldContents.Name = "grpDefinedFieldContents"
        Me.HelpProviderPredefinedValueSetup.SetShowHelp(Me.grpDefinedFieldContents, CType(resources.GetObject("grpDefinedFieldContents.ShowHelp"), Boolean))
        Me.grpDefinedFieldContents.TabStop = False
        '
        'listKeys
        '
        resources.ApplyResources(Me.listKeys, "listKeys")
        Me.listKeys.FormattingEnabled = True
        Me.listKeys.Name = "listKeys"
        Me.HelpProviderPredefinedValueSetup.SetShowHelp(Me.listKeys, CType(resources.GetObject("listKeys.ShowHelp"), Boolean))
        '
        'grpValueDescription
        '
        Me.grpValueDescription.Controls.Add(Me.lblSelectedKey)
        Me.grpValueDescription.Controls.Add(Me.dgvPredefinedValues)
        resources.ApplyResources(Me.grpValueDescription, "grpValueDescription")
        Me.grpValueDescription.Name = "grpValueDescription"
        Me.HelpProviderPredefinedValueSetup.SetShowHelp(Me.grpValueDescription, CType(resources.GetObject("grpValueDescription.ShowHelp"), Boolean))
        Me.grpValueDescription.TabStop = False
        '
        'lblSelectedKey
        '
        Me.lblSelectedKey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblSelectedKey, "lblSelectedKey")
        Me.lblSelectedKey.Name = "lblSelectedKey"
        Me.HelpProviderPredefinedValueSetup.SetShowHelp(Me.lblSelectedKey, CType(resources.GetObject("lblSelectedKey.ShowHelp"), Boolean))
        '
        'dgvPredefinedValues
        '
        Me.dgvPredefinedValues.AutoGenerateColumns = False
        Me.dgvPredefinedValues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPredefinedValues.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDescription, Me.colValue})
        Me.dgvPredefinedValues.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgvPredefinedValues.DataSource = Me.CollectionDefinedFieldContentsBindingSource
        resources.ApplyResources(Me.dgvPredefinedValues, "dgvPredefinedValues")
        Me.dgvPredefinedValues.Name = "dgvPredefinedValues"
        Me.dgvPredefinedValues.RowTemplate.Height = 23
        Me.dgvPredefinedValues.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpProviderPredefinedValueSetup.SetShowHelp(Me.dgvPredefinedValues, CType(resources.GetObject("dgvPredefinedValues.ShowHelp"), Boolean))
        '
        'colDescription
        '
        Me.colDescription.DataPropertyName = "Description"
        resources.ApplyResources(Me.colDescription, "colDescription")
        Me.colDescription.Name = "colDescription"
        '
        'colValue
        '
        Me.colValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colValue.DataPropertyName = "Value"
        resources.ApplyResources(Me.colValue, "colValue")
        Me.colValue.Name = "colValue"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.HelpProviderPredefinedValueSetup.SetShowHelp(Me.ContextMenuStrip1, CType(resources.GetObject("ContextMenuStrip1.ShowHelp"), Boolean))
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        resources.ApplyResources(Me.RemoveToolStripMenuItem, "RemoveToolStripMenuItem")
        '
        'CollectionDefinedFieldContentsBindingSource
        '
        Me.CollectionDefinedFieldContentsBindingSource.DataSource = GetType(PcdWeldetro_ObjectLibrary.classDefinedFieldContent)
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.HelpProviderPredefinedValueSetup.SetShowHelp(Me.btnCancel, CType(resources.GetObject("btnCancel.ShowHelp"), Boolean))
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.HelpProviderPredefinedValueSetup.SetShowHelp(Me.btnOK, CType(resources.GetObject("btnOK.ShowHelp"), Boolean))
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmDefinedFieldContents
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpValueDescription)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpDefinedFieldContents)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDefinedFieldContents"
        Me.HelpProviderPredefinedValueSetup.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.grpDefinedFieldContents.ResumeLayout(False)
        Me.grpValueDescription.ResumeLayout(False)
        CType(Me.dgvPredefinedValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.CollectionDefinedFieldContentsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDefinedFieldContents As System.Windows.Forms.GroupBox
    Friend WithEvents listKeys As System.Windows.Forms.ListBox
    Friend WithEvents grpValueDescription As System.Windows.Forms.GroupBox
    Friend WithEvents dgvPredefinedValues As System.Windows.Forms.DataGridView
    Friend WithEvents lblSelectedKey As System.Windows.Forms.Label
    Friend WithEvents CollectionDefinedFieldContentsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpProviderPredefinedValueSetup As System.Windows.Forms.HelpProvider
End Class
