Option Compare Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.DesignerCategory("Code")> _
Partial Class frmKFieldSetup
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is only created in InitializeComponent, so it is Nothing if the form is
        ' disposed before that ran. When disposing is False (finalizer), other managed objects
        ' must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            ' The container holds just the components constructed with it in InitializeComponent:
            ' the context menu, the image list and the binding source. This call releases those
            ' three, while the controls added to Controls are released by the base call.
            components.Dispose()
        End If
        ' The base call has to run on every path, even without components, so the form's own
        ' handle and child controls are released.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKFieldSetup))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.StatusStripSetupKField = New System.Windows.Forms.StatusStrip()
        Me.StatusMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.dgvKFieldList = New System.Windows.Forms.DataGridView()
        Me.colKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFieldType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMaxLength = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFieldName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCustomFieldName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colMandatory = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colPredefinedValue = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colCatalog = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colWhereFrom = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colPersistence = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ContextMenuStripKFieldSetup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorContextMenu1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetForAllMarkedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSetupKField = New System.Windows.Forms.ToolStrip()
        Me.ToolButtonNew = New System.Windows.Forms.ToolStripButton()
        Me.ToolButtonOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolButtonSave = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.QuickFindReplaceButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.QuickFindButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickReplaceButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolButtonExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStripSetupKField = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFindReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuQuickFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuQuickReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.HelpProviderKFieldSetup = New System.Windows.Forms.HelpProvider()
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.StatusStripSetupKField.SuspendLayout()
        CType(Me.dgvKFieldList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripKFieldSetup.SuspendLayout()
        Me.ToolStripSetupKField.SuspendLayout()
        Me.MenuStripSetupKField.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatusStripSetupKField)
        '
        'ToolStripContainer1.ContentPanel
        '
        resources.ApplyResources(Me.ToolStripContainer1.ContentPanel, "ToolStripContainer1.ContentPanel")
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.dgvKFieldList)
        resources.ApplyResources(Me.ToolStripContainer1, "ToolStripContainer1")
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStripSetupKField)
        '
        'StatusStripSetupKField
        '
        resources.ApplyResources(Me.StatusStripSetupKField, "StatusStripSetupKField")
        Me.StatusStripSetupKField.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusMessage, Me.ProgressBar})
        Me.StatusStripSetupKField.Name = "StatusStripSetupKField"
        '
        'StatusMessage
        '
        Me.StatusMessage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusMessage.Name = "StatusMessage"
        resources.ApplyResources(Me.StatusMessage, "StatusMessage")
        Me.StatusMessage.Spring = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "ProgressBar"
        resources.ApplyResources(Me.ProgressBar, "ProgressBar")
        '
        'dgvKFieldList
        '
        Me.dgvKFieldList.AllowUserToAddRows = False
        Me.dgvKFieldList.AllowUserToDeleteRows = False
        Me.dgvKFieldList.AllowUserToOrderColumns = True
        Me.dgvKFieldList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvKFieldList.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgvKFieldList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKFieldList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKey, Me.colFieldType, Me.colMaxLength, Me.colFieldName, Me.colCustomFieldName, Me.colStatus, Me.colMandatory, Me.colPredefinedValue, Me.colCatalog, Me.colWhereFrom, Me.colPersistence})
        Me.dgvKFieldList.ContextMenuStrip = Me.ContextMenuStripKFieldSetup
        resources.ApplyResources(Me.dgvKFieldList, "dgvKFieldList")
        Me.dgvKFieldList.Name = "dgvKFieldList"
        Me.dgvKFieldList.RowHeadersVisible = False
        Me.dgvKFieldList.RowTemplate.Height = 23
        Me.HelpProviderKFieldSetup.SetShowHelp(Me.dgvKFieldList, CType(resources.GetObject("dgvKFieldList.ShowHelp"), Boolean))
        '
        'colKey
        '
        resources.ApplyResources(Me.colKey, "colKey")
        Me.colKey.Name = "colKey"
        Me.colKey.ReadOnly = True
        '
        'colFieldType
        '
        resources.ApplyResources(Me.colFieldType, "colFieldType")
        Me.colFieldType.Name = "colFieldType"
        Me.colFieldType.ReadOnly = True
        '
        'colMaxLength
        '
        resources.ApplyResources(Me.colMaxLength, "colMaxLength")
        Me.colMaxLength.Name = "colMaxLength"
        Me.colMaxLength.ReadOnly = True
        '
        'colFieldName
        '
        resources.ApplyResources(Me.colFieldName, "colFieldName")
        Me.colFieldName.Name = "colFieldName"
        Me.colFieldName.ReadOnly = True
        '
        'colCustomFieldName
        '
        resources.ApplyResources(Me.colCustomFieldName, "colCustomFieldName")
        Me.colCustomFieldName.Name = "colCustomFieldName"
        '
        'colStatus
        '
        resources.ApplyResources(Me.colStatus, "colStatus")
        Me.colStatus.Name = "colStatus"
        '
        'colMandatory
        '
        resources.ApplyResources(Me.colMandatory, "colMandatory")
        Me.colMandatory.Name = "colMandatory"
        Me.colMandatory.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colPredefinedValue
        '
        resources.ApplyResources(Me.colPredefinedValue, "colPredefinedValue")
        Me.colPredefinedValue.Name = "colPredefinedValue"
        Me.colPredefinedValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colCatalog
        '
        resources.ApplyResources(Me.colCatalog, "colCatalog")
        Me.colCatalog.Items.AddRange(New Object() {"", "K4000", "K4010", "K4020", "K4030", "K4040", "K4050", "K4060", "K4070", "K4080", "K4090", "K4100", "K4120", "K4220", "K4240", "K4250"})
        Me.colCatalog.Name = "colCatalog"
        Me.colCatalog.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCatalog.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colWhereFrom
        '
        resources.ApplyResources(Me.colWhereFrom, "colWhereFrom")
        Me.colWhereFrom.Name = "colWhereFrom"
        '
        'colPersistence
        '
        resources.ApplyResources(Me.colPersistence, "colPersistence")
        Me.colPersistence.Name = "colPersistence"
        Me.colPersistence.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ContextMenuStripKFieldSetup
        '
        Me.ContextMenuStripKFieldSetup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.ToolStripSeparatorContextMenu1, Me.ResetForAllMarkedToolStripMenuItem})
        Me.ContextMenuStripKFieldSetup.Name = "ContextMenuStripKFieldSetup"
        resources.ApplyResources(Me.ContextMenuStripKFieldSetup, "ContextMenuStripKFieldSetup")
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        resources.ApplyResources(Me.EditToolStripMenuItem, "EditToolStripMenuItem")
        '
        'ToolStripSeparatorContextMenu1
        '
        Me.ToolStripSeparatorContextMenu1.Name = "ToolStripSeparatorContextMenu1"
        resources.ApplyResources(Me.ToolStripSeparatorContextMenu1, "ToolStripSeparatorContextMenu1")
        '
        'ResetForAllMarkedToolStripMenuItem
        '
        Me.ResetForAllMarkedToolStripMenuItem.Name = "ResetForAllMarkedToolStripMenuItem"
        resources.ApplyResources(Me.ResetForAllMarkedToolStripMenuItem, "ResetForAllMarkedToolStripMenuItem")
        '
        'ToolStripSetupKField
        '
        resources.ApplyResources(Me.ToolStripSetupKField, "ToolStripSetupKField")
        Me.ToolStripSetupKField.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolButtonNew, Me.ToolButtonOpen, Me.ToolButtonSave, Me.toolStripSeparator, Me.QuickFindReplaceButton, Me.ToolStripSeparator2, Me.ToolButtonExit, Me.ToolStripSeparator3})
        Me.ToolStripSetupKField.Name = "ToolStripSetupKField"
        Me.HelpProviderKFieldSetup.SetShowHelp(Me.ToolStripSetupKField, CType(resources.GetObject("ToolStripSetupKField.ShowHelp"), Boolean))
        Me.ToolStripSetupKField.Stretch = True
        '
        'ToolButtonNew
        '
        Me.ToolButtonNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolButtonNew, "ToolButtonNew")
        Me.ToolButtonNew.Name = "ToolButtonNew"
        '
        'ToolButtonOpen
        '
        Me.ToolButtonOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolButtonOpen, "ToolButtonOpen")
        Me.ToolButtonOpen.Name = "ToolButtonOpen"
        '
        'ToolButtonSave
        '
        Me.ToolButtonSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolButtonSave, "ToolButtonSave")
        Me.ToolButtonSave.Name = "ToolButtonSave"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        resources.ApplyResources(Me.toolStripSeparator, "toolStripSeparator")
        '
        'QuickFindReplaceButton
        '
        Me.QuickFindReplaceButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QuickFindReplaceButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuickFindButton, Me.QuickReplaceButton})
        resources.ApplyResources(Me.QuickFindReplaceButton, "QuickFindReplaceButton")
        Me.QuickFindReplaceButton.Name = "QuickFindReplaceButton"
        '
        'QuickFindButton
        '
        resources.ApplyResources(Me.QuickFindButton, "QuickFindButton")
        Me.QuickFindButton.Name = "QuickFindButton"
        '
        'QuickReplaceButton
        '
        resources.ApplyResources(Me.QuickReplaceButton, "QuickReplaceButton")
        Me.QuickReplaceButton.Name = "QuickReplaceButton"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ToolButtonExit
        '
        Me.ToolButtonExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolButtonExit, "ToolButtonExit")
        Me.ToolButtonExit.Name = "ToolButtonExit"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'MenuStripSetupKField
        '
        resources.ApplyResources(Me.MenuStripSetupKField, "MenuStripSetupKField")
        Me.MenuStripSetupKField.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuEdit})
        Me.MenuStripSetupKField.Name = "MenuStripSetupKField"
        Me.HelpProviderKFieldSetup.SetShowHelp(Me.MenuStripSetupKField, CType(resources.GetObject("MenuStripSetupKField.ShowHelp"), Boolean))
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuNew, Me.menuOpen, Me.toolStripSeparator1, Me.menuSave, Me.menuSaveAs, Me.ToolStripMenuItem1, Me.menuExit})
        Me.menuFile.Name = "menuFile"
        resources.ApplyResources(Me.menuFile, "menuFile")
        '
        'menuNew
        '
        Me.menuNew.Name = "menuNew"
        resources.ApplyResources(Me.menuNew, "menuNew")
        '
        'menuOpen
        '
        resources.ApplyResources(Me.menuOpen, "menuOpen")
        Me.menuOpen.Name = "menuOpen"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        resources.ApplyResources(Me.toolStripSeparator1, "toolStripSeparator1")
        '
        'menuSave
        '
        resources.ApplyResources(Me.menuSave, "menuSave")
        Me.menuSave.Name = "menuSave"
        '
        'menuSaveAs
        '
        Me.menuSaveAs.Name = "menuSaveAs"
        resources.ApplyResources(Me.menuSaveAs, "menuSaveAs")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'menuExit
        '
        resources.ApplyResources(Me.menuExit, "menuExit")
        Me.menuExit.Name = "menuExit"
        '
        'menuEdit
        '
        Me.menuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFindReplace})
        Me.menuEdit.Name = "menuEdit"
        resources.ApplyResources(Me.menuEdit, "menuEdit")
        '
        'menuFindReplace
        '
        Me.menuFindReplace.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuQuickFind, Me.menuQuickReplace})
        resources.ApplyResources(Me.menuFindReplace, "menuFindReplace")
        Me.menuFindReplace.Name = "menuFindReplace"
        '
        'menuQuickFind
        '
        resources.ApplyResources(Me.menuQuickFind, "menuQuickFind")
        Me.menuQuickFind.Name = "menuQuickFind"
        '
        'menuQuickReplace
        '
        resources.ApplyResources(Me.menuQuickReplace, "menuQuickReplace")
        Me.menuQuickReplace.Name = "menuQuickReplace"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "hypervw.ICO")
        Me.ImageList1.Images.SetKeyName(12, "RUSSIA.ICO")
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(PcdWeldetro_ObjectLibrary.classKeyField)
        '
        'frmKFieldSetup
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.MenuStripSetupKField)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStripSetupKField
        Me.Name = "frmKFieldSetup"
        Me.HelpProviderKFieldSetup.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.StatusStripSetupKField.ResumeLayout(False)
        Me.StatusStripSetupKField.PerformLayout()
        CType(Me.dgvKFieldList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripKFieldSetup.ResumeLayout(False)
        Me.ToolStripSetupKField.ResumeLayout(False)
        Me.ToolStripSetupKField.PerformLayout()
        Me.MenuStripSetupKField.ResumeLayout(False)
        Me.MenuStripSetupKField.PerformLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' InitializeComponent gives BindingSource1 a Type rather than an instance as its DataSource.
    ''' Until a list is assigned, it therefore only describes the public properties of classKeyField
    ''' and holds no items. WithEvents lets methods attach to its events with Handles.
    ''' </summary>
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource

#Region "Declarations"

    'Flags
    Private m_InitComplete As Boolean

    'Find/Replace form
    Private m_FindReplaceForm As FormFindReplace

    'Description: the current Mouse position
    Private myMouseLocation As DataGridViewCellEventArgs
    Private myXMLFileName As String    'Description: store the last entered file name (general)
    Private myDialogTitle As String
    Private myDirtyFlag As Boolean
    Private valueBeforeEdit As String    'store the value of the item before an edit operation
    Private valueAfterEdit As String    'store the value of the item after an edit operation
    ''' <summary>
    ''' ReadOnly only fixes the reference after construction; the collection's contents can still
    ''' change.
    ''' </summary>
    Private ReadOnly supportedKeyFieldList As PcdWeldetro_ObjectLibrary.CollectionKeyFields

#End Region

End Class
