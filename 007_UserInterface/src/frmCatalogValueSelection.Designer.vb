<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCatalogValueSelection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCatalogValueSelection))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GBCatalogName = New System.Windows.Forms.GroupBox()
        Me.comboCatalogs = New System.Windows.Forms.ComboBox()
        Me.GBValues = New System.Windows.Forms.GroupBox()
        Me.dgvCatalogValues1 = New System.Windows.Forms.DataGridView()
        Me.colChecked = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKxxx2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKxxx3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKxxx4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSelectedValues = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gbPPValues = New System.Windows.Forms.GroupBox()
        Me.dgvProcessParameterValue = New System.Windows.Forms.DataGridView()
        Me.colSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colK4245 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colK4246 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GBCatalogName.SuspendLayout()
        Me.GBValues.SuspendLayout()
        CType(Me.dgvCatalogValues1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.gbPPValues.SuspendLayout()
        CType(Me.dgvProcessParameterValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GBCatalogName)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GBValues)
        '
        'GBCatalogName
        '
        Me.GBCatalogName.Controls.Add(Me.comboCatalogs)
        resources.ApplyResources(Me.GBCatalogName, "GBCatalogName")
        Me.GBCatalogName.Name = "GBCatalogName"
        Me.GBCatalogName.TabStop = False
        '
        'comboCatalogs
        '
        Me.comboCatalogs.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.comboCatalogs, "comboCatalogs")
        Me.comboCatalogs.FormattingEnabled = True
        Me.comboCatalogs.Name = "comboCatalogs"
        '
        'GBValues
        '
        Me.GBValues.Controls.Add(Me.dgvCatalogValues1)
        resources.ApplyResources(Me.GBValues, "GBValues")
        Me.GBValues.Name = "GBValues"
        Me.GBValues.TabStop = False
        '
        'dgvCatalogValues1
        '
        Me.dgvCatalogValues1.AllowUserToAddRows = False
        Me.dgvCatalogValues1.AllowUserToDeleteRows = False
        Me.dgvCatalogValues1.AllowUserToResizeRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvCatalogValues1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvCatalogValues1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvCatalogValues1.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCatalogValues1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvCatalogValues1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCatalogValues1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colChecked, Me.colNumber, Me.colKxxx2, Me.colKxxx3, Me.colKxxx4, Me.colSelectedValues})
        resources.ApplyResources(Me.dgvCatalogValues1, "dgvCatalogValues1")
        Me.dgvCatalogValues1.MultiSelect = False
        Me.dgvCatalogValues1.Name = "dgvCatalogValues1"
        Me.dgvCatalogValues1.RowHeadersVisible = False
        Me.dgvCatalogValues1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'colChecked
        '
        Me.colChecked.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.NullValue = False
        Me.colChecked.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.colChecked, "colChecked")
        Me.colChecked.Name = "colChecked"
        '
        'colNumber
        '
        Me.colNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colNumber.DefaultCellStyle = DataGridViewCellStyle8
        resources.ApplyResources(Me.colNumber, "colNumber")
        Me.colNumber.Name = "colNumber"
        Me.colNumber.ReadOnly = True
        Me.colNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colKxxx2
        '
        Me.colKxxx2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colKxxx2.DefaultCellStyle = DataGridViewCellStyle9
        resources.ApplyResources(Me.colKxxx2, "colKxxx2")
        Me.colKxxx2.Name = "colKxxx2"
        Me.colKxxx2.ReadOnly = True
        '
        'colKxxx3
        '
        Me.colKxxx3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colKxxx3.DefaultCellStyle = DataGridViewCellStyle10
        resources.ApplyResources(Me.colKxxx3, "colKxxx3")
        Me.colKxxx3.Name = "colKxxx3"
        Me.colKxxx3.ReadOnly = True
        '
        'colKxxx4
        '
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colKxxx4.DefaultCellStyle = DataGridViewCellStyle11
        resources.ApplyResources(Me.colKxxx4, "colKxxx4")
        Me.colKxxx4.Name = "colKxxx4"
        '
        'colSelectedValues
        '
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colSelectedValues.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.colSelectedValues, "colSelectedValues")
        Me.colSelectedValues.Name = "colSelectedValues"
        Me.colSelectedValues.ReadOnly = True
        '
        'SplitContainer3
        '
        resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnOK)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnCancel)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.gbPPValues)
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
        'gbPPValues
        '
        Me.gbPPValues.Controls.Add(Me.dgvProcessParameterValue)
        resources.ApplyResources(Me.gbPPValues, "gbPPValues")
        Me.gbPPValues.Name = "gbPPValues"
        Me.gbPPValues.TabStop = False
        '
        'dgvProcessParameterValue
        '
        Me.dgvProcessParameterValue.AllowUserToAddRows = False
        Me.dgvProcessParameterValue.AllowUserToDeleteRows = False
        Me.dgvProcessParameterValue.AllowUserToResizeRows = False
        Me.dgvProcessParameterValue.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvProcessParameterValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProcessParameterValue.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvProcessParameterValue.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProcessParameterValue.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelect, Me.colNr, Me.colK4245, Me.colK4246})
        resources.ApplyResources(Me.dgvProcessParameterValue, "dgvProcessParameterValue")
        Me.dgvProcessParameterValue.Name = "dgvProcessParameterValue"
        Me.dgvProcessParameterValue.RowHeadersVisible = False
        Me.dgvProcessParameterValue.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'colSelect
        '
        Me.colSelect.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.NullValue = False
        Me.colSelect.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.colSelect, "colSelect")
        Me.colSelect.Name = "colSelect"
        '
        'colNr
        '
        Me.colNr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colNr.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.colNr, "colNr")
        Me.colNr.Name = "colNr"
        Me.colNr.ReadOnly = True
        Me.colNr.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colNr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colK4245
        '
        Me.colK4245.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colK4245.DefaultCellStyle = DataGridViewCellStyle12
        resources.ApplyResources(Me.colK4245, "colK4245")
        Me.colK4245.Name = "colK4245"
        Me.colK4245.ReadOnly = True
        '
        'colK4246
        '
        Me.colK4246.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colK4246.DefaultCellStyle = DataGridViewCellStyle13
        resources.ApplyResources(Me.colK4246, "colK4246")
        Me.colK4246.Name = "colK4246"
        Me.colK4246.ReadOnly = True
        '
        'frmCatalogValueSelection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCatalogValueSelection"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.GBCatalogName.ResumeLayout(False)
        Me.GBValues.ResumeLayout(False)
        CType(Me.dgvCatalogValues1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.gbPPValues.ResumeLayout(False)
        CType(Me.dgvProcessParameterValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents GBCatalogName As System.Windows.Forms.GroupBox
    Friend WithEvents comboCatalogs As System.Windows.Forms.ComboBox
    Friend WithEvents GBValues As System.Windows.Forms.GroupBox
    Friend WithEvents dgvCatalogValues1 As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents gbPPValues As System.Windows.Forms.GroupBox
    Friend WithEvents dgvProcessParameterValue As System.Windows.Forms.DataGridView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents colSelect As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colNr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colK4245 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colK4246 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colChecked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKxxx2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKxxx3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKxxx4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSelectedValues As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
