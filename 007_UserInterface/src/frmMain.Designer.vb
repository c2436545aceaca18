Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvKeySettings = New System.Windows.Forms.DataGridView()
        Me.colKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMandatory = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colCatalog = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.dgvStatusLastPart = New System.Windows.Forms.DataGridView()
        Me.colPartProgramOrder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDimId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSortStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusStripMain = New System.Windows.Forms.StatusStrip()
        Me.StatusMessageLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.StudyNameToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelStudyName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStripMain = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectMeasurementRoutineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuChinese = New System.Windows.Forms.ToolStripMenuItem()
        Me.RussianToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuGerman = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSpanish = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuPortuguese = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTurkish = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItalian = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFrench = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJapanese = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKorean = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSwedish = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuPolish = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuChineseTraditional = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_StandardProductionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_SpecialCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_STUDYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_EMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_Type1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_Type2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_Type3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_MROToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_PreRunStudiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_OnePieceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_FivePieceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_ProcessCapabilityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_ToolChangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_ColdStartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Study_SpecialStudyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbWeldetroMode = New System.Windows.Forms.GroupBox()
        Me.btnInterruptStudy = New System.Windows.Forms.Button()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.ContextMenuStripMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StandardProductionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpecialCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StudyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Type1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Type2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Type3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MROToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreRunStudiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnePieceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FivePieceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcessCapabilityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolChangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColdStartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpecialStudyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbPcdPP = New System.Windows.Forms.GroupBox()
        Me.btnPause_Continue = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.btnAbort = New System.Windows.Forms.Button()
        Me.lblSelectMeasurementRoutine = New System.Windows.Forms.Label()
        Me.gbStatus = New System.Windows.Forms.GroupBox()
        Me.lblPcdStatus = New System.Windows.Forms.Label()
        Me.lblStatusParts = New System.Windows.Forms.Label()
        Me.lblErrorMsg = New System.Windows.Forms.Label()
        Me.lblOperatorMessage = New System.Windows.Forms.Label()
        Me.gbPartInfo = New System.Windows.Forms.GroupBox()
        Me.TimerEndProgram = New System.Windows.Forms.Timer(Me.components)
        Me.HelpProviderMain = New System.Windows.Forms.HelpProvider()
        Me.ImageListFlags = New System.Windows.Forms.ImageList(Me.components)
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colStatusImage = New System.Windows.Forms.DataGridViewImageColumn()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvKeySettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvStatusLastPart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStripMain.SuspendLayout()
        Me.MenuStripMain.SuspendLayout()
        Me.gbWeldetroMode.SuspendLayout()
        Me.ContextMenuStripMain.SuspendLayout()
        Me.gbPcdPP.SuspendLayout()
        Me.gbStatus.SuspendLayout()
        Me.gbPartInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvKeySettings)
        Me.HelpProviderMain.SetShowHelp(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvStatusLastPart)
        Me.HelpProviderMain.SetShowHelp(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.ShowHelp"), Boolean))
        Me.HelpProviderMain.SetShowHelp(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.ShowHelp"), Boolean))
        '
        'dgvKeySettings
        '
        Me.dgvKeySettings.AllowUserToAddRows = False
        Me.dgvKeySettings.AllowUserToDeleteRows = False
        Me.dgvKeySettings.AllowUserToResizeRows = False
        Me.dgvKeySettings.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvKeySettings.BackgroundColor = System.Drawing.SystemColors.ControlDark
        Me.dgvKeySettings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKeySettings.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKey, Me.colDescription, Me.colValue, Me.colMandatory, Me.colCatalog})
        resources.ApplyResources(Me.dgvKeySettings, "dgvKeySettings")
        Me.HelpProviderMain.SetHelpNavigator(Me.dgvKeySettings, CType(resources.GetObject("dgvKeySettings.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.dgvKeySettings.MultiSelect = False
        Me.dgvKeySettings.Name = "dgvKeySettings"
        Me.dgvKeySettings.RowHeadersVisible = False
        Me.dgvKeySettings.RowTemplate.Height = 23
        Me.dgvKeySettings.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpProviderMain.SetShowHelp(Me.dgvKeySettings, CType(resources.GetObject("dgvKeySettings.ShowHelp"), Boolean))
        '
        'colKey
        '
        Me.colKey.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colKey.DefaultCellStyle = DataGridViewCellStyle1
        Me.colKey.Frozen = True
        resources.ApplyResources(Me.colKey, "colKey")
        Me.colKey.Name = "colKey"
        Me.colKey.ReadOnly = True
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle2
        Me.colDescription.Frozen = True
        resources.ApplyResources(Me.colDescription, "colDescription")
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        '
        'colValue
        '
        Me.colValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colValue.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.colValue, "colValue")
        Me.colValue.Name = "colValue"
        Me.colValue.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'colMandatory
        '
        Me.colMandatory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.NullValue = False
        Me.colMandatory.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.colMandatory, "colMandatory")
        Me.colMandatory.Name = "colMandatory"
        Me.colMandatory.ReadOnly = True
        '
        'colCatalog
        '
        Me.colCatalog.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colCatalog.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.colCatalog, "colCatalog")
        Me.colCatalog.Name = "colCatalog"
        Me.colCatalog.ReadOnly = True
        Me.colCatalog.Text = My.Resources.strings.sColDescription
        Me.colCatalog.UseColumnTextForButtonValue = True
        '
        'dgvStatusLastPart
        '
        Me.dgvStatusLastPart.AllowUserToAddRows = False
        Me.dgvStatusLastPart.AllowUserToDeleteRows = False
        Me.dgvStatusLastPart.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvStatusLastPart.BackgroundColor = System.Drawing.SystemColors.ControlDark
        Me.dgvStatusLastPart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStatusLastPart.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPartProgramOrder, Me.colDimId, Me.colStatusImage, Me.colSortStatus})
        resources.ApplyResources(Me.dgvStatusLastPart, "dgvStatusLastPart")
        Me.dgvStatusLastPart.MultiSelect = False
        Me.dgvStatusLastPart.Name = "dgvStatusLastPart"
        Me.dgvStatusLastPart.ReadOnly = True
        Me.dgvStatusLastPart.RowHeadersVisible = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvStatusLastPart.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvStatusLastPart.RowTemplate.Height = 23
        Me.dgvStatusLastPart.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpProviderMain.SetShowHelp(Me.dgvStatusLastPart, CType(resources.GetObject("dgvStatusLastPart.ShowHelp"), Boolean))
        '
        'colPartProgramOrder
        '
        Me.colPartProgramOrder.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPartProgramOrder.DefaultCellStyle = DataGridViewCellStyle7
        Me.colPartProgramOrder.Frozen = True
        resources.ApplyResources(Me.colPartProgramOrder, "colPartProgramOrder")
        Me.colPartProgramOrder.Name = "colPartProgramOrder"
        Me.colPartProgramOrder.ReadOnly = True
        Me.colPartProgramOrder.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colDimId
        '
        Me.colDimId.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colDimId.DefaultCellStyle = DataGridViewCellStyle8
        resources.ApplyResources(Me.colDimId, "colDimId")
        Me.colDimId.Name = "colDimId"
        Me.colDimId.ReadOnly = True
        '
        'colSortStatus
        '
        Me.colSortStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle9.Format = "N0"
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.Highlight
        Me.colSortStatus.DefaultCellStyle = DataGridViewCellStyle9
        Me.colSortStatus.HeaderText = My.Resources.strings.sColDescription
        Me.colSortStatus.Name = "colSortStatus"
        Me.colSortStatus.ReadOnly = True
        resources.ApplyResources(Me.colSortStatus, "colSortStatus")
        '
        'StatusStripMain
        '
        resources.ApplyResources(Me.StatusStripMain, "StatusStripMain")
        Me.StatusStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusMessageLabel, Me.ProgressBar, Me.StudyNameToolStripStatusLabel, Me.ToolStripStatusLabelStudyName})
        Me.StatusStripMain.Name = "StatusStripMain"
        Me.HelpProviderMain.SetShowHelp(Me.StatusStripMain, CType(resources.GetObject("StatusStripMain.ShowHelp"), Boolean))
        '
        'StatusMessageLabel
        '
        Me.StatusMessageLabel.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.StatusMessageLabel, "StatusMessageLabel")
        Me.StatusMessageLabel.Name = "StatusMessageLabel"
        Me.StatusMessageLabel.Spring = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ProgressBar.Name = "ProgressBar"
        resources.ApplyResources(Me.ProgressBar, "ProgressBar")
        '
        'StudyNameToolStripStatusLabel
        '
        Me.StudyNameToolStripStatusLabel.BackColor = System.Drawing.SystemColors.Control
        Me.StudyNameToolStripStatusLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.StudyNameToolStripStatusLabel.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.StudyNameToolStripStatusLabel.Name = "StudyNameToolStripStatusLabel"
        Me.StudyNameToolStripStatusLabel.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        resources.ApplyResources(Me.StudyNameToolStripStatusLabel, "StudyNameToolStripStatusLabel")
        '
        'ToolStripStatusLabelStudyName
        '
        Me.ToolStripStatusLabelStudyName.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabelStudyName.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabelStudyName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.ToolStripStatusLabelStudyName, "ToolStripStatusLabelStudyName")
        Me.ToolStripStatusLabelStudyName.Name = "ToolStripStatusLabelStudyName"
        Me.ToolStripStatusLabelStudyName.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        '
        'MenuStripMain
        '
        resources.ApplyResources(Me.MenuStripMain, "MenuStripMain")
        Me.MenuStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ModeToolStripMenuItem, Me.ToolStripMenuItem1, Me.HelpToolStripMenuItem})
        Me.MenuStripMain.Name = "MenuStripMain"
        Me.HelpProviderMain.SetShowHelp(Me.MenuStripMain, CType(resources.GetObject("MenuStripMain.ShowHelp"), Boolean))
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectMeasurementRoutineToolStripMenuItem, Me.ToolStripMenuItem3, Me.LanguageToolStripMenuItem, Me.toolStripSeparator, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'SelectMeasurementRoutineToolStripMenuItem
        '
        resources.ApplyResources(Me.SelectMeasurementRoutineToolStripMenuItem, "SelectMeasurementRoutineToolStripMenuItem")
        Me.SelectMeasurementRoutineToolStripMenuItem.Name = "SelectMeasurementRoutineToolStripMenuItem"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.menuChinese, Me.RussianToolStripMenuItem, Me.menuGerman, Me.menuSpanish, Me.menuPortuguese, Me.menuTurkish, Me.menuItalian, Me.menuFrench, Me.menuJapanese, Me.menuKorean, Me.menuSwedish, Me.menuPolish, Me.menuChineseTraditional})
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        resources.ApplyResources(Me.LanguageToolStripMenuItem, "LanguageToolStripMenuItem")
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        resources.ApplyResources(Me.EnglishToolStripMenuItem, "EnglishToolStripMenuItem")
        '
        'menuChinese
        '
        Me.menuChinese.Name = "menuChinese"
        resources.ApplyResources(Me.menuChinese, "menuChinese")
        '
        'RussianToolStripMenuItem
        '
        Me.RussianToolStripMenuItem.Name = "RussianToolStripMenuItem"
        resources.ApplyResources(Me.RussianToolStripMenuItem, "RussianToolStripMenuItem")
        '
        'menuGerman
        '
        Me.menuGerman.Name = "menuGerman"
        resources.ApplyResources(Me.menuGerman, "menuGerman")
        '
        'menuSpanish
        '
        Me.menuSpanish.Name = "menuSpanish"
        resources.ApplyResources(Me.menuSpanish, "menuSpanish")
        '
        'menuPortuguese
        '
        Me.menuPortuguese.Name = "menuPortuguese"
        resources.ApplyResources(Me.menuPortuguese, "menuPortuguese")
        '
        'menuTurkish
        '
        Me.menuTurkish.Name = "menuTurkish"
        resources.ApplyResources(Me.menuTurkish, "menuTurkish")
        '
        'menuItalian
        '
        Me.menuItalian.Name = "menuItalian"
        resources.ApplyResources(Me.menuItalian, "menuItalian")
        '
        'menuFrench
        '
        Me.menuFrench.Name = "menuFrench"
        resources.ApplyResources(Me.menuFrench, "menuFrench")
        '
        'menuJapanese
        '
        Me.menuJapanese.Name = "menuJapanese"
        resources.ApplyResources(Me.menuJapanese, "menuJapanese")
        '
        'menuKorean
        '
        Me.menuKorean.Name = "menuKorean"
        resources.ApplyResources(Me.menuKorean, "menuKorean")
        '
        'menuSwedish
        '
        Me.menuSwedish.Name = "menuSwedish"
        resources.ApplyResources(Me.menuSwedish, "menuSwedish")
        '
        'menuPolish
        '
        Me.menuPolish.Name = "menuPolish"
        resources.ApplyResources(Me.menuPolish, "menuPolish")
        '
        'menuChineseTraditional
        '
        Me.menuChineseTraditional.Name = "menuChineseTraditional"
        resources.ApplyResources(Me.menuChineseTraditional, "menuChineseTraditional")
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        resources.ApplyResources(Me.toolStripSeparator, "toolStripSeparator")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'ModeToolStripMenuItem
        '
        Me.ModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Study_StandardProductionToolStripMenuItem, Me.Study_SpecialCheckToolStripMenuItem, Me.Study_STUDYToolStripMenuItem})
        Me.ModeToolStripMenuItem.Name = "ModeToolStripMenuItem"
        resources.ApplyResources(Me.ModeToolStripMenuItem, "ModeToolStripMenuItem")
        '
        'Study_StandardProductionToolStripMenuItem
        '
        Me.Study_StandardProductionToolStripMenuItem.Checked = True
        Me.Study_StandardProductionToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Study_StandardProductionToolStripMenuItem.Name = "Study_StandardProductionToolStripMenuItem"
        resources.ApplyResources(Me.Study_StandardProductionToolStripMenuItem, "Study_StandardProductionToolStripMenuItem")
        '
        'Study_SpecialCheckToolStripMenuItem
        '
        Me.Study_SpecialCheckToolStripMenuItem.Name = "Study_SpecialCheckToolStripMenuItem"
        resources.ApplyResources(Me.Study_SpecialCheckToolStripMenuItem, "Study_SpecialCheckToolStripMenuItem")
        '
        'Study_STUDYToolStripMenuItem
        '
        Me.Study_STUDYToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Study_EMSToolStripMenuItem, Me.Study_MROToolStripMenuItem, Me.Study_SpecialStudyToolStripMenuItem})
        Me.Study_STUDYToolStripMenuItem.Name = "Study_STUDYToolStripMenuItem"
        resources.ApplyResources(Me.Study_STUDYToolStripMenuItem, "Study_STUDYToolStripMenuItem")
        '
        'Study_EMSToolStripMenuItem
        '
        Me.Study_EMSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Study_Type1ToolStripMenuItem, Me.Study_Type2ToolStripMenuItem, Me.Study_Type3ToolStripMenuItem})
        Me.Study_EMSToolStripMenuItem.Name = "Study_EMSToolStripMenuItem"
        resources.ApplyResources(Me.Study_EMSToolStripMenuItem, "Study_EMSToolStripMenuItem")
        '
        'Study_Type1ToolStripMenuItem
        '
        Me.Study_Type1ToolStripMenuItem.Name = "Study_Type1ToolStripMenuItem"
        resources.ApplyResources(Me.Study_Type1ToolStripMenuItem, "Study_Type1ToolStripMenuItem")
        '
        'Study_Type2ToolStripMenuItem
        '
        Me.Study_Type2ToolStripMenuItem.Name = "Study_Type2ToolStripMenuItem"
        resources.ApplyResources(Me.Study_Type2ToolStripMenuItem, "Study_Type2ToolStripMenuItem")
        '
        'Study_Type3ToolStripMenuItem
        '
        Me.Study_Type3ToolStripMenuItem.Name = "Study_Type3ToolStripMenuItem"
        resources.ApplyResources(Me.Study_Type3ToolStripMenuItem, "Study_Type3ToolStripMenuItem")
        '
        'Study_MROToolStripMenuItem
        '
        Me.Study_MROToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Study_PreRunStudiesToolStripMenuItem, Me.Study_ProcessCapabilityToolStripMenuItem, Me.Study_ToolChangeToolStripMenuItem, Me.Study_ColdStartToolStripMenuItem})
        Me.Study_MROToolStripMenuItem.Name = "Study_MROToolStripMenuItem"
        resources.ApplyResources(Me.Study_MROToolStripMenuItem, "Study_MROToolStripMenuItem")
        '
        'Study_PreRunStudiesToolStripMenuItem
        '
        Me.Study_PreRunStudiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Study_OnePieceToolStripMenuItem, Me.Study_FivePieceToolStripMenuItem})
        Me.Study_PreRunStudiesToolStripMenuItem.Name = "Study_PreRunStudiesToolStripMenuItem"
        resources.ApplyResources(Me.Study_PreRunStudiesToolStripMenuItem, "Study_PreRunStudiesToolStripMenuItem")
        '
        'Study_OnePieceToolStripMenuItem
        '
        Me.Study_OnePieceToolStripMenuItem.Name = "Study_OnePieceToolStripMenuItem"
        resources.ApplyResources(Me.Study_OnePieceToolStripMenuItem, "Study_OnePieceToolStripMenuItem")
        '
        'Study_FivePieceToolStripMenuItem
        '
        Me.Study_FivePieceToolStripMenuItem.Name = "Study_FivePieceToolStripMenuItem"
        resources.ApplyResources(Me.Study_FivePieceToolStripMenuItem, "Study_FivePieceToolStripMenuItem")
        '
        'Study_ProcessCapabilityToolStripMenuItem
        '
        Me.Study_ProcessCapabilityToolStripMenuItem.Name = "Study_ProcessCapabilityToolStripMenuItem"
        resources.ApplyResources(Me.Study_ProcessCapabilityToolStripMenuItem, "Study_ProcessCapabilityToolStripMenuItem")
        '
        'Study_ToolChangeToolStripMenuItem
        '
        Me.Study_ToolChangeToolStripMenuItem.Name = "Study_ToolChangeToolStripMenuItem"
        resources.ApplyResources(Me.Study_ToolChangeToolStripMenuItem, "Study_ToolChangeToolStripMenuItem")
        '
        'Study_ColdStartToolStripMenuItem
        '
        Me.Study_ColdStartToolStripMenuItem.Name = "Study_ColdStartToolStripMenuItem"
        resources.ApplyResources(Me.Study_ColdStartToolStripMenuItem, "Study_ColdStartToolStripMenuItem")
        '
        'Study_SpecialStudyToolStripMenuItem
        '
        Me.Study_SpecialStudyToolStripMenuItem.Name = "Study_SpecialStudyToolStripMenuItem"
        resources.ApplyResources(Me.Study_SpecialStudyToolStripMenuItem, "Study_SpecialStudyToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetupToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        resources.ApplyResources(Me.SetupToolStripMenuItem, "SetupToolStripMenuItem")
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewHelpToolStripMenuItem, Me.toolStripSeparator5, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'ViewHelpToolStripMenuItem
        '
        Me.ViewHelpToolStripMenuItem.Name = "ViewHelpToolStripMenuItem"
        resources.ApplyResources(Me.ViewHelpToolStripMenuItem, "ViewHelpToolStripMenuItem")
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        resources.ApplyResources(Me.toolStripSeparator5, "toolStripSeparator5")
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'gbWeldetroMode
        '
        Me.gbWeldetroMode.Controls.Add(Me.btnInterruptStudy)
        Me.gbWeldetroMode.Controls.Add(Me.lblMode)
        resources.ApplyResources(Me.gbWeldetroMode, "gbWeldetroMode")
        Me.gbWeldetroMode.Name = "gbWeldetroMode"
        Me.HelpProviderMain.SetShowHelp(Me.gbWeldetroMode, CType(resources.GetObject("gbWeldetroMode.ShowHelp"), Boolean))
        Me.gbWeldetroMode.TabStop = False
        '
        'btnInterruptStudy
        '
        resources.ApplyResources(Me.btnInterruptStudy, "btnInterruptStudy")
        Me.btnInterruptStudy.Name = "btnInterruptStudy"
        Me.HelpProviderMain.SetShowHelp(Me.btnInterruptStudy, CType(resources.GetObject("btnInterruptStudy.ShowHelp"), Boolean))
        Me.btnInterruptStudy.UseVisualStyleBackColor = True
        '
        'lblMode
        '
        Me.lblMode.ContextMenuStrip = Me.ContextMenuStripMain
        Me.lblMode.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblMode, "lblMode")
        Me.lblMode.Name = "lblMode"
        Me.HelpProviderMain.SetShowHelp(Me.lblMode, CType(resources.GetObject("lblMode.ShowHelp"), Boolean))
        '
        'ContextMenuStripMain
        '
        resources.ApplyResources(Me.ContextMenuStripMain, "ContextMenuStripMain")
        Me.ContextMenuStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StandardProductionToolStripMenuItem, Me.SpecialCheckToolStripMenuItem, Me.StudyToolStripMenuItem})
        Me.ContextMenuStripMain.Name = "ContextMenuStripMain"
        Me.HelpProviderMain.SetShowHelp(Me.ContextMenuStripMain, CType(resources.GetObject("ContextMenuStripMain.ShowHelp"), Boolean))
        '
        'StandardProductionToolStripMenuItem
        '
        Me.StandardProductionToolStripMenuItem.Checked = True
        Me.StandardProductionToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StandardProductionToolStripMenuItem.Name = "StandardProductionToolStripMenuItem"
        resources.ApplyResources(Me.StandardProductionToolStripMenuItem, "StandardProductionToolStripMenuItem")
        '
        'SpecialCheckToolStripMenuItem
        '
        Me.SpecialCheckToolStripMenuItem.Name = "SpecialCheckToolStripMenuItem"
        resources.ApplyResources(Me.SpecialCheckToolStripMenuItem, "SpecialCheckToolStripMenuItem")
        '
        'StudyToolStripMenuItem
        '
        Me.StudyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EMSToolStripMenuItem, Me.MROToolStripMenuItem, Me.SpecialStudyToolStripMenuItem})
        Me.StudyToolStripMenuItem.Name = "StudyToolStripMenuItem"
        resources.ApplyResources(Me.StudyToolStripMenuItem, "StudyToolStripMenuItem")
        '
        'EMSToolStripMenuItem
        '
        Me.EMSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Type1ToolStripMenuItem, Me.Type2ToolStripMenuItem, Me.Type3ToolStripMenuItem})
        Me.EMSToolStripMenuItem.Name = "EMSToolStripMenuItem"
        resources.ApplyResources(Me.EMSToolStripMenuItem, "EMSToolStripMenuItem")
        '
        'Type1ToolStripMenuItem
        '
        Me.Type1ToolStripMenuItem.Name = "Type1ToolStripMenuItem"
        resources.ApplyResources(Me.Type1ToolStripMenuItem, "Type1ToolStripMenuItem")
        '
        'Type2ToolStripMenuItem
        '
        Me.Type2ToolStripMenuItem.Name = "Type2ToolStripMenuItem"
        resources.ApplyResources(Me.Type2ToolStripMenuItem, "Type2ToolStripMenuItem")
        '
        'Type3ToolStripMenuItem
        '
        Me.Type3ToolStripMenuItem.Name = "Type3ToolStripMenuItem"
        resources.ApplyResources(Me.Type3ToolStripMenuItem, "Type3ToolStripMenuItem")
        '
        'MROToolStripMenuItem
        '
        Me.MROToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreRunStudiesToolStripMenuItem, Me.ProcessCapabilityToolStripMenuItem, Me.ToolChangeToolStripMenuItem, Me.ColdStartToolStripMenuItem})
        Me.MROToolStripMenuItem.Name = "MROToolStripMenuItem"
        resources.ApplyResources(Me.MROToolStripMenuItem, "MROToolStripMenuItem")
        '
        'PreRunStudiesToolStripMenuItem
        '
        Me.PreRunStudiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnePieceToolStripMenuItem, Me.FivePieceToolStripMenuItem})
        Me.PreRunStudiesToolStripMenuItem.Name = "PreRunStudiesToolStripMenuItem"
        resources.ApplyResources(Me.PreRunStudiesToolStripMenuItem, "PreRunStudiesToolStripMenuItem")
        '
        'OnePieceToolStripMenuItem
        '
        Me.OnePieceToolStripMenuItem.Name = "OnePieceToolStripMenuItem"
        resources.ApplyResources(Me.OnePieceToolStripMenuItem, "OnePieceToolStripMenuItem")
        '
        'FivePieceToolStripMenuItem
        '
        Me.FivePieceToolStripMenuItem.Name = "FivePieceToolStripMenuItem"
        resources.ApplyResources(Me.FivePieceToolStripMenuItem, "FivePieceToolStripMenuItem")
        '
        'ProcessCapabilityToolStripMenuItem
        '
        Me.ProcessCapabilityToolStripMenuItem.Name = "ProcessCapabilityToolStripMenuItem"
        resources.ApplyResources(Me.ProcessCapabilityToolStripMenuItem, "ProcessCapabilityToolStripMenuItem")
        '
        'ToolChangeToolStripMenuItem
        '
        Me.ToolChangeToolStripMenuItem.Name = "ToolChangeToolStripMenuItem"
        resources.ApplyResources(Me.ToolChangeToolStripMenuItem, "ToolChangeToolStripMenuItem")
        '
        'ColdStartToolStripMenuItem
        '
        Me.ColdStartToolStripMenuItem.Name = "ColdStartToolStripMenuItem"
        resources.ApplyResources(Me.ColdStartToolStripMenuItem, "ColdStartToolStripMenuItem")
        '
        'SpecialStudyToolStripMenuItem
        '
        Me.SpecialStudyToolStripMenuItem.Name = "SpecialStudyToolStripMenuItem"
        resources.ApplyResources(Me.SpecialStudyToolStripMenuItem, "SpecialStudyToolStripMenuItem")
        '
        'gbPcdPP
        '
        Me.gbPcdPP.Controls.Add(Me.btnPause_Continue)
        Me.gbPcdPP.Controls.Add(Me.btnStart)
        Me.gbPcdPP.Controls.Add(Me.btnAbort)
        Me.gbPcdPP.Controls.Add(Me.lblSelectMeasurementRoutine)
        resources.ApplyResources(Me.gbPcdPP, "gbPcdPP")
        Me.gbPcdPP.Name = "gbPcdPP"
        Me.HelpProviderMain.SetShowHelp(Me.gbPcdPP, CType(resources.GetObject("gbPcdPP.ShowHelp"), Boolean))
        Me.gbPcdPP.TabStop = False
        '
        'btnPause_Continue
        '
        Me.btnPause_Continue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.btnPause_Continue, "btnPause_Continue")
        Me.btnPause_Continue.Name = "btnPause_Continue"
        Me.HelpProviderMain.SetShowHelp(Me.btnPause_Continue, CType(resources.GetObject("btnPause_Continue.ShowHelp"), Boolean))
        Me.btnPause_Continue.UseVisualStyleBackColor = False
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        Me.HelpProviderMain.SetShowHelp(Me.btnStart, CType(resources.GetObject("btnStart.ShowHelp"), Boolean))
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'btnAbort
        '
        Me.btnAbort.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.btnAbort, "btnAbort")
        Me.btnAbort.Name = "btnAbort"
        Me.HelpProviderMain.SetShowHelp(Me.btnAbort, CType(resources.GetObject("btnAbort.ShowHelp"), Boolean))
        Me.btnAbort.UseVisualStyleBackColor = False
        '
        'lblSelectMeasurementRoutine
        '
        resources.ApplyResources(Me.lblSelectMeasurementRoutine, "lblSelectMeasurementRoutine")
        Me.lblSelectMeasurementRoutine.Name = "lblSelectMeasurementRoutine"
        Me.HelpProviderMain.SetShowHelp(Me.lblSelectMeasurementRoutine, CType(resources.GetObject("lblSelectMeasurementRoutine.ShowHelp"), Boolean))
        '
        'gbStatus
        '
        Me.gbStatus.Controls.Add(Me.lblPcdStatus)
        Me.gbStatus.Controls.Add(Me.lblStatusParts)
        Me.gbStatus.Controls.Add(Me.lblErrorMsg)
        Me.gbStatus.Controls.Add(Me.lblOperatorMessage)
        resources.ApplyResources(Me.gbStatus, "gbStatus")
        Me.gbStatus.Name = "gbStatus"
        Me.HelpProviderMain.SetShowHelp(Me.gbStatus, CType(resources.GetObject("gbStatus.ShowHelp"), Boolean))
        Me.gbStatus.TabStop = False
        '
        'lblPcdStatus
        '
        Me.lblPcdStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblPcdStatus, "lblPcdStatus")
        Me.lblPcdStatus.Name = "lblPcdStatus"
        Me.HelpProviderMain.SetShowHelp(Me.lblPcdStatus, CType(resources.GetObject("lblPcdStatus.ShowHelp"), Boolean))
        '
        'lblStatusParts
        '
        Me.lblStatusParts.BackColor = System.Drawing.Color.Green
        resources.ApplyResources(Me.lblStatusParts, "lblStatusParts")
        Me.lblStatusParts.ForeColor = System.Drawing.Color.White
        Me.lblStatusParts.Name = "lblStatusParts"
        Me.HelpProviderMain.SetShowHelp(Me.lblStatusParts, CType(resources.GetObject("lblStatusParts.ShowHelp"), Boolean))
        '
        'lblErrorMsg
        '
        Me.lblErrorMsg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblErrorMsg, "lblErrorMsg")
        Me.lblErrorMsg.Name = "lblErrorMsg"
        Me.HelpProviderMain.SetShowHelp(Me.lblErrorMsg, CType(resources.GetObject("lblErrorMsg.ShowHelp"), Boolean))
        '
        'lblOperatorMessage
        '
        Me.lblOperatorMessage.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.lblOperatorMessage, "lblOperatorMessage")
        Me.lblOperatorMessage.ForeColor = System.Drawing.Color.White
        Me.lblOperatorMessage.Name = "lblOperatorMessage"
        Me.HelpProviderMain.SetShowHelp(Me.lblOperatorMessage, CType(resources.GetObject("lblOperatorMessage.ShowHelp"), Boolean))
        '
        'gbPartInfo
        '
        Me.gbPartInfo.Controls.Add(Me.SplitContainer1)
        resources.ApplyResources(Me.gbPartInfo, "gbPartInfo")
        Me.gbPartInfo.Name = "gbPartInfo"
        Me.HelpProviderMain.SetShowHelp(Me.gbPartInfo, CType(resources.GetObject("gbPartInfo.ShowHelp"), Boolean))
        Me.gbPartInfo.TabStop = False
        '
        'TimerEndProgram
        '
        Me.TimerEndProgram.Interval = 250
        '
        'HelpProviderMain
        '
        resources.ApplyResources(Me.HelpProviderMain, "HelpProviderMain")
        '
        'ImageListFlags
        '
        Me.ImageListFlags.ImageStream = CType(resources.GetObject("ImageListFlags.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListFlags.TransparentColor = System.Drawing.Color.White
        Me.ImageListFlags.Images.SetKeyName(0, "Earch.png")
        Me.ImageListFlags.Images.SetKeyName(1, "USAFlag.png")
        Me.ImageListFlags.Images.SetKeyName(2, "RussianFlag.png")
        Me.ImageListFlags.Images.SetKeyName(3, "ChineseFlag.png")
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        DataGridViewCellStyle10.NullValue = Nothing
        Me.DataGridViewImageColumn1.DefaultCellStyle = DataGridViewCellStyle10
        resources.ApplyResources(Me.DataGridViewImageColumn1, "DataGridViewImageColumn1")
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colStatusImage
        '
        Me.colStatusImage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        DataGridViewCellStyle11.NullValue = Nothing
        Me.colStatusImage.DefaultCellStyle = DataGridViewCellStyle11
        resources.ApplyResources(Me.colStatusImage, "colStatusImage")
        Me.colStatusImage.Name = "colStatusImage"
        Me.colStatusImage.ReadOnly = True
        Me.colStatusImage.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.gbPartInfo)
        Me.Controls.Add(Me.gbStatus)
        Me.Controls.Add(Me.gbPcdPP)
        Me.Controls.Add(Me.gbWeldetroMode)
        Me.Controls.Add(Me.MenuStripMain)
        Me.Controls.Add(Me.StatusStripMain)
        Me.HelpProviderMain.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MainMenuStrip = Me.MenuStripMain
        Me.Name = "frmMain"
        Me.HelpProviderMain.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvKeySettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvStatusLastPart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStripMain.ResumeLayout(False)
        Me.StatusStripMain.PerformLayout()
        Me.MenuStripMain.ResumeLayout(False)
        Me.MenuStripMain.PerformLayout()
        Me.gbWeldetroMode.ResumeLayout(False)
        Me.ContextMenuStripMain.ResumeLayout(False)
        Me.gbPcdPP.ResumeLayout(False)
        Me.gbStatus.ResumeLayout(False)
        Me.gbPartInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
