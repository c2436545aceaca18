Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectPartProgram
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectPartProgram))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.grpPartProgram = New System.Windows.Forms.GroupBox()
        Me.grpFBMSetting = New System.Windows.Forms.GroupBox()
        Me.lblFBMDefPath = New System.Windows.Forms.Label()
        Me.btnFBMSelect = New System.Windows.Forms.Button()
        Me.txtFBMPath = New System.Windows.Forms.TextBox()
        Me.chkUseFeatureBasedMeasurement = New System.Windows.Forms.CheckBox()
        Me.lblPartProgramPath = New System.Windows.Forms.Label()
        Me.txtMeasurementRoutine = New System.Windows.Forms.TextBox()
        Me.btnBrowsePartProgram = New System.Windows.Forms.Button()
        Me.grpFeatureList = New System.Windows.Forms.GroupBox()
        Me.dgvFeatureList = New System.Windows.Forms.DataGridView()
        Me.ColCmdCounter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeatureID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDimID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeat1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeat2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeat3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeatSelection = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.grpStudyName = New System.Windows.Forms.GroupBox()
        Me.cboStudyName = New System.Windows.Forms.ComboBox()
        Me.txtNewStudyName = New System.Windows.Forms.TextBox()
        Me.chkAddNewStudy = New System.Windows.Forms.CheckBox()
        Me.lblActiveStudyName = New System.Windows.Forms.Label()
        Me.grpWeldetroData = New System.Windows.Forms.GroupBox()
        Me.dgvWeldetroData = New System.Windows.Forms.DataGridView()
        Me.colKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMandatory = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colCatalog = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.HelpProviderSelectPP = New System.Windows.Forms.HelpProvider()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.grpPartProgram.SuspendLayout()
        Me.grpFBMSetting.SuspendLayout()
        Me.grpFeatureList.SuspendLayout()
        CType(Me.dgvFeatureList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.grpStudyName.SuspendLayout()
        Me.grpWeldetroData.SuspendLayout()
        CType(Me.dgvWeldetroData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnOK)
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer4
        '
        resources.ApplyResources(Me.SplitContainer4, "SplitContainer4")
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.grpPartProgram)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.grpFeatureList)
        '
        'grpPartProgram
        '
        Me.grpPartProgram.Controls.Add(Me.grpFBMSetting)
        Me.grpPartProgram.Controls.Add(Me.chkUseFeatureBasedMeasurement)
        Me.grpPartProgram.Controls.Add(Me.lblPartProgramPath)
        Me.grpPartProgram.Controls.Add(Me.txtMeasurementRoutine)
        Me.grpPartProgram.Controls.Add(Me.btnBrowsePartProgram)
        resources.ApplyResources(Me.grpPartProgram, "grpPartProgram")
        Me.grpPartProgram.Name = "grpPartProgram"
        Me.grpPartProgram.TabStop = False
        '
        'grpFBMSetting
        '
        resources.ApplyResources(Me.grpFBMSetting, "grpFBMSetting")
        Me.grpFBMSetting.Controls.Add(Me.lblFBMDefPath)
        Me.grpFBMSetting.Controls.Add(Me.btnFBMSelect)
        Me.grpFBMSetting.Controls.Add(Me.txtFBMPath)
        Me.grpFBMSetting.Name = "grpFBMSetting"
        Me.grpFBMSetting.TabStop = False
        '
        'lblFBMDefPath
        '
        resources.ApplyResources(Me.lblFBMDefPath, "lblFBMDefPath")
        Me.lblFBMDefPath.Name = "lblFBMDefPath"
        '
        'btnFBMSelect
        '
        resources.ApplyResources(Me.btnFBMSelect, "btnFBMSelect")
        Me.btnFBMSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFBMSelect.Name = "btnFBMSelect"
        Me.btnFBMSelect.UseVisualStyleBackColor = True
        '
        'txtFBMPath
        '
        resources.ApplyResources(Me.txtFBMPath, "txtFBMPath")
        Me.txtFBMPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtFBMPath.Name = "txtFBMPath"
        Me.txtFBMPath.ReadOnly = True
        '
        'chkUseFeatureBasedMeasurement
        '
        resources.ApplyResources(Me.chkUseFeatureBasedMeasurement, "chkUseFeatureBasedMeasurement")
        Me.chkUseFeatureBasedMeasurement.Name = "chkUseFeatureBasedMeasurement"
        Me.chkUseFeatureBasedMeasurement.UseVisualStyleBackColor = True
        '
        'lblPartProgramPath
        '
        resources.ApplyResources(Me.lblPartProgramPath, "lblPartProgramPath")
        Me.lblPartProgramPath.Name = "lblPartProgramPath"
        '
        'txtMeasurementRoutine
        '
        resources.ApplyResources(Me.txtMeasurementRoutine, "txtMeasurementRoutine")
        Me.txtMeasurementRoutine.BackColor = System.Drawing.SystemColors.Window
        Me.txtMeasurementRoutine.Name = "txtMeasurementRoutine"
        Me.txtMeasurementRoutine.ReadOnly = True
        '
        'btnBrowsePartProgram
        '
        resources.ApplyResources(Me.btnBrowsePartProgram, "btnBrowsePartProgram")
        Me.btnBrowsePartProgram.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBrowsePartProgram.Name = "btnBrowsePartProgram"
        Me.btnBrowsePartProgram.UseVisualStyleBackColor = True
        '
        'grpFeatureList
        '
        Me.grpFeatureList.Controls.Add(Me.dgvFeatureList)
        resources.ApplyResources(Me.grpFeatureList, "grpFeatureList")
        Me.grpFeatureList.Name = "grpFeatureList"
        Me.grpFeatureList.TabStop = False
        '
        'dgvFeatureList
        '
        Me.dgvFeatureList.AllowUserToAddRows = False
        Me.dgvFeatureList.AllowUserToDeleteRows = False
        Me.dgvFeatureList.AllowUserToResizeRows = False
        Me.dgvFeatureList.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvFeatureList.BackgroundColor = System.Drawing.SystemColors.ControlDark
        Me.dgvFeatureList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvFeatureList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFeatureList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColCmdCounter, Me.colFeatureID, Me.colDimID, Me.colFeat1, Me.colFeat2, Me.colFeat3, Me.colFeatSelection})
        resources.ApplyResources(Me.dgvFeatureList, "dgvFeatureList")
        Me.dgvFeatureList.MultiSelect = False
        Me.dgvFeatureList.Name = "dgvFeatureList"
        Me.dgvFeatureList.ReadOnly = True
        Me.dgvFeatureList.RowHeadersVisible = False
        Me.dgvFeatureList.RowTemplate.Height = 23
        Me.dgvFeatureList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ColCmdCounter
        '
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColCmdCounter.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.ColCmdCounter, "ColCmdCounter")
        Me.ColCmdCounter.Name = "ColCmdCounter"
        Me.ColCmdCounter.ReadOnly = True
        '
        'colFeatureID
        '
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colFeatureID.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.colFeatureID, "colFeatureID")
        Me.colFeatureID.Name = "colFeatureID"
        Me.colFeatureID.ReadOnly = True
        '
        'colDimID
        '
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colDimID.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.colDimID, "colDimID")
        Me.colDimID.Name = "colDimID"
        Me.colDimID.ReadOnly = True
        '
        'colFeat1
        '
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colFeat1.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.colFeat1, "colFeat1")
        Me.colFeat1.Name = "colFeat1"
        Me.colFeat1.ReadOnly = True
        '
        'colFeat2
        '
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colFeat2.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.colFeat2, "colFeat2")
        Me.colFeat2.Name = "colFeat2"
        Me.colFeat2.ReadOnly = True
        '
        'colFeat3
        '
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colFeat3.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.colFeat3, "colFeat3")
        Me.colFeat3.Name = "colFeat3"
        Me.colFeat3.ReadOnly = True
        '
        'colFeatSelection
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.NullValue = False
        Me.colFeatSelection.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.colFeatSelection, "colFeatSelection")
        Me.colFeatSelection.Name = "colFeatSelection"
        Me.colFeatSelection.ReadOnly = True
        '
        'SplitContainer3
        '
        resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.grpStudyName)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.grpWeldetroData)
        '
        'grpStudyName
        '
        Me.grpStudyName.Controls.Add(Me.cboStudyName)
        Me.grpStudyName.Controls.Add(Me.txtNewStudyName)
        Me.grpStudyName.Controls.Add(Me.chkAddNewStudy)
        Me.grpStudyName.Controls.Add(Me.lblActiveStudyName)
        resources.ApplyResources(Me.grpStudyName, "grpStudyName")
        Me.grpStudyName.Name = "grpStudyName"
        Me.grpStudyName.TabStop = False
        '
        'cboStudyName
        '
        resources.ApplyResources(Me.cboStudyName, "cboStudyName")
        Me.cboStudyName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStudyName.FormattingEnabled = True
        Me.cboStudyName.Name = "cboStudyName"
        '
        'txtNewStudyName
        '
        resources.ApplyResources(Me.txtNewStudyName, "txtNewStudyName")
        Me.txtNewStudyName.Name = "txtNewStudyName"
        '
        'chkAddNewStudy
        '
        resources.ApplyResources(Me.chkAddNewStudy, "chkAddNewStudy")
        Me.chkAddNewStudy.Name = "chkAddNewStudy"
        Me.chkAddNewStudy.UseVisualStyleBackColor = True
        '
        'lblActiveStudyName
        '
        resources.ApplyResources(Me.lblActiveStudyName, "lblActiveStudyName")
        Me.lblActiveStudyName.Name = "lblActiveStudyName"
        '
        'grpWeldetroData
        '
        Me.grpWeldetroData.Controls.Add(Me.dgvWeldetroData)
        resources.ApplyResources(Me.grpWeldetroData, "grpWeldetroData")
        Me.grpWeldetroData.Name = "grpWeldetroData"
        Me.grpWeldetroData.TabStop = False
        '
        'dgvWeldetroData
        '
        Me.dgvWeldetroData.AllowUserToAddRows = False
        Me.dgvWeldetroData.AllowUserToDeleteRows = False
        Me.dgvWeldetroData.AllowUserToResizeRows = False
        Me.dgvWeldetroData.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvWeldetroData.BackgroundColor = System.Drawing.SystemColors.ControlDark
        Me.dgvWeldetroData.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvWeldetroData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvWeldetroData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKey, Me.colDescription, Me.colValue, Me.colMandatory, Me.colCatalog})
        resources.ApplyResources(Me.dgvWeldetroData, "dgvWeldetroData")
        Me.dgvWeldetroData.MultiSelect = False
        Me.dgvWeldetroData.Name = "dgvWeldetroData"
        Me.dgvWeldetroData.RowHeadersVisible = False
        Me.dgvWeldetroData.RowTemplate.Height = 23
        Me.dgvWeldetroData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'colKey
        '
        Me.colKey.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colKey.DefaultCellStyle = DataGridViewCellStyle8
        Me.colKey.Frozen = True
        resources.ApplyResources(Me.colKey, "colKey")
        Me.colKey.Name = "colKey"
        Me.colKey.ReadOnly = True
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle9
        Me.colDescription.Frozen = True
        resources.ApplyResources(Me.colDescription, "colDescription")
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        '
        'colValue
        '
        Me.colValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colValue.DefaultCellStyle = DataGridViewCellStyle10
        resources.ApplyResources(Me.colValue, "colValue")
        Me.colValue.Name = "colValue"
        Me.colValue.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colMandatory
        '
        Me.colMandatory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.NullValue = False
        Me.colMandatory.DefaultCellStyle = DataGridViewCellStyle11
        resources.ApplyResources(Me.colMandatory, "colMandatory")
        Me.colMandatory.Name = "colMandatory"
        Me.colMandatory.ReadOnly = True
        Me.colMandatory.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colCatalog
        '
        Me.colCatalog.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colCatalog.DefaultCellStyle = DataGridViewCellStyle12
        resources.ApplyResources(Me.colCatalog, "colCatalog")
        Me.colCatalog.Name = "colCatalog"
        Me.colCatalog.ReadOnly = True
        Me.colCatalog.Text = ""
        Me.colCatalog.UseColumnTextForButtonValue = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'frmSelectPartProgram
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectPartProgram"
        Me.HelpProviderSelectPP.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.grpPartProgram.ResumeLayout(False)
        Me.grpPartProgram.PerformLayout()
        Me.grpFBMSetting.ResumeLayout(False)
        Me.grpFBMSetting.PerformLayout()
        Me.grpFeatureList.ResumeLayout(False)
        CType(Me.dgvFeatureList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.grpStudyName.ResumeLayout(False)
        Me.grpStudyName.PerformLayout()
        Me.grpWeldetroData.ResumeLayout(False)
        CType(Me.dgvWeldetroData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnBrowsePartProgram As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents grpStudyName As System.Windows.Forms.GroupBox
    Friend WithEvents cboStudyName As System.Windows.Forms.ComboBox
    Friend WithEvents grpWeldetroData As System.Windows.Forms.GroupBox
    Friend WithEvents dgvWeldetroData As System.Windows.Forms.DataGridView
    Friend WithEvents grpFeatureList As System.Windows.Forms.GroupBox
    Friend WithEvents dgvFeatureList As System.Windows.Forms.DataGridView
    Friend WithEvents grpPartProgram As System.Windows.Forms.GroupBox
    Friend WithEvents ColCmdCounter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeatureID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDimID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeat1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeat2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeat3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeatSelection As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMandatory As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colCatalog As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents txtMeasurementRoutine As System.Windows.Forms.TextBox
    Friend WithEvents lblFBMDefPath As System.Windows.Forms.Label
    Friend WithEvents chkUseFeatureBasedMeasurement As System.Windows.Forms.CheckBox
    Friend WithEvents lblPartProgramPath As System.Windows.Forms.Label
    Friend WithEvents btnFBMSelect As System.Windows.Forms.Button
    Friend WithEvents txtFBMPath As System.Windows.Forms.TextBox
    Friend WithEvents grpFBMSetting As System.Windows.Forms.GroupBox
    Friend WithEvents HelpProviderSelectPP As System.Windows.Forms.HelpProvider
    Friend WithEvents lblActiveStudyName As System.Windows.Forms.Label
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents chkAddNewStudy As System.Windows.Forms.CheckBox
    Friend WithEvents txtNewStudyName As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
End Class
