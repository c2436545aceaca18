Partial Class frmKFieldSetup
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgvKFieldList As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStripSetupKField As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStripSetupKField As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolButtonOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolButtonSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStripSetupKField As System.Windows.Forms.MenuStrip
    Friend WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolButtonNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents menuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuickFindReplaceButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents QuickFindButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuickReplaceButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFindReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuQuickFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuQuickReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripKFieldSetup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFieldType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMaxLength As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFieldName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCustomFieldName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colMandatory As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colPredefinedValue As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colCatalog As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colWhereFrom As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colPersistence As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ToolStripSeparatorContextMenu1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResetForAllMarkedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProviderKFieldSetup As System.Windows.Forms.HelpProvider

    Private WithEvents dgvContextMenuStatus_ValueForAll As New System.Windows.Forms.ToolStripMenuItem()
    Private WithEvents dgvContextMenuStatus_ValueForAllMarked As New System.Windows.Forms.ToolStripMenuItem()
    Private WithEvents dgvContextMenuPredefined_ValueForAll As New System.Windows.Forms.ToolStripMenuItem()
    Private WithEvents dgvContextMenuPredefined_ValueForAllMarked As New System.Windows.Forms.ToolStripMenuItem()
    Private WithEvents dgvContextMenuWhereFrom_ValueForAll As New System.Windows.Forms.ToolStripMenuItem()
    Private WithEvents dgvContextMenuWhereFrom_ValueForAllMarked As New System.Windows.Forms.ToolStripMenuItem()
    Private WithEvents dgvContextMenuWhereFrom_ValueForAllEmpty As New System.Windows.Forms.ToolStripMenuItem()
    Private WithEvents dgvContextMenuMandatory_ValueForAll As New System.Windows.Forms.ToolStripMenuItem()
    Private WithEvents dgvContextMenuMandatory_ValueForAllMarked As New System.Windows.Forms.ToolStripMenuItem()

    Public Sub New()
        m_FindReplaceForm = Nothing
        valueBeforeEdit = String.Empty
        valueAfterEdit = String.Empty
        supportedKeyFieldList = New PcdWeldetro_ObjectLibrary.CollectionKeyFields()
        InitializeComponent()
    End Sub
End Class
