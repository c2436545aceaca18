<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStudySettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStudySettings))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grpKeySettings = New System.Windows.Forms.GroupBox()
        Me.lblK2202 = New System.Windows.Forms.Label()
        Me.txtK2202 = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.colKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDef = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpStudyName = New System.Windows.Forms.GroupBox()
        Me.lstStudyName = New System.Windows.Forms.ListBox()
        Me.HelpProviderStudySetup = New System.Windows.Forms.HelpProvider()
        Me.ClassStudyKeySettingsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.grpKeySettings.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStudyName.SuspendLayout()
        CType(Me.ClassStudyKeySettingsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpKeySettings
        '
        Me.grpKeySettings.Controls.Add(Me.lblK2202)
        Me.grpKeySettings.Controls.Add(Me.txtK2202)
        Me.grpKeySettings.Controls.Add(Me.DataGridView1)
        resources.ApplyResources(Me.grpKeySettings, "grpKeySettings")
        Me.grpKeySettings.Name = "grpKeySettings"
        Me.HelpProviderStudySetup.SetShowHelp(Me.grpKeySettings, CType(resources.GetObject("grpKeySettings.ShowHelp"), Boolean))
        Me.grpKeySettings.TabStop = False
        '
        'lblK2202
        '
        resources.ApplyResources(Me.lblK2202, "lblK2202")
        Me.lblK2202.Name = "lblK2202"
        Me.HelpProviderStudySetup.SetShowHelp(Me.lblK2202, CType(resources.GetObject("lblK2202.ShowHelp"), Boolean))
        '
        'txtK2202
        '
        Me.txtK2202.BackColor = System.Drawing.Color.AntiqueWhite
        resources.ApplyResources(Me.txtK2202, "txtK2202")
        Me.txtK2202.Name = "txtK2202"
        Me.HelpProviderStudySetup.SetShowHelp(Me.txtK2202, CType(resources.GetObject("txtK2202.ShowHelp"), Boolean))
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKey, Me.colDef, Me.colMin, Me.colMax})
        resources.ApplyResources(Me.DataGridView1, "DataGridView1")
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 23
        Me.HelpProviderStudySetup.SetShowHelp(Me.DataGridView1, CType(resources.GetObject("DataGridView1.ShowHelp"), Boolean))
        '
        'colKey
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.colKey.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.colKey, "colKey")
        Me.colKey.Name = "colKey"
        '
        'colDef
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        Me.colDef.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.colDef, "colDef")
        Me.colDef.Name = "colDef"
        '
        'colMin
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        Me.colMin.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.colMin, "colMin")
        Me.colMin.Name = "colMin"
        '
        'colMax
        '
        Me.colMax.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        Me.colMax.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.colMax, "colMax")
        Me.colMax.Name = "colMax"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.HelpProviderStudySetup.SetShowHelp(Me.btnCancel, CType(resources.GetObject("btnCancel.ShowHelp"), Boolean))
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.HelpProviderStudySetup.SetShowHelp(Me.btnOK, CType(resources.GetObject("btnOK.ShowHelp"), Boolean))
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'grpStudyName
        '
        Me.grpStudyName.Controls.Add(Me.lstStudyName)
        resources.ApplyResources(Me.grpStudyName, "grpStudyName")
        Me.grpStudyName.Name = "grpStudyName"
        Me.HelpProviderStudySetup.SetShowHelp(Me.grpStudyName, CType(resources.GetObject("grpStudyName.ShowHelp"), Boolean))
        Me.grpStudyName.TabStop = False
        '
        'lstStudyName
        '
        resources.ApplyResources(Me.lstStudyName, "lstStudyName")
        Me.lstStudyName.FormattingEnabled = True
        Me.lstStudyName.Name = "lstStudyName"
        Me.HelpProviderStudySetup.SetShowHelp(Me.lstStudyName, CType(resources.GetObject("lstStudyName.ShowHelp"), Boolean))
        '
        'ClassStudyKeySettingsBindingSource
        '
        Me.ClassStudyKeySettingsBindingSource.DataSource = GetType(PcdWeldetro_ObjectLibrary.classStudyKeySettings)
        '
        'frmStudySettings
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grpStudyName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpKeySettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStudySettings"
        Me.HelpProviderStudySetup.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.grpKeySettings.ResumeLayout(False)
        Me.grpKeySettings.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStudyName.ResumeLayout(False)
        CType(Me.ClassStudyKeySettingsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpKeySettings As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents ClassStudyKeySettingsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents txtK2202 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents colKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDef As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblK2202 As System.Windows.Forms.Label
    Friend WithEvents grpStudyName As System.Windows.Forms.GroupBox
    Friend WithEvents lstStudyName As System.Windows.Forms.ListBox
    Friend WithEvents HelpProviderStudySetup As System.Windows.Forms.HelpProvider
End Class
