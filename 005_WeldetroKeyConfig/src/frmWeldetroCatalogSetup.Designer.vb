<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWeldetroCatalogSetup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWeldetroCatalogSetup))
        Me.grpWeldetroCatalogFilePath = New System.Windows.Forms.GroupBox()
        Me.txtCurrentCatalogFile = New System.Windows.Forms.TextBox()
        Me.btnBrowseCatalogLocation = New System.Windows.Forms.Button()
        Me.lblCatalogLocationLabel = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.HelpProviderCatalogSetup = New System.Windows.Forms.HelpProvider()
        Me.btnSetAsDefault = New System.Windows.Forms.Button()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grpWeldetroCatalogFilePath.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpWeldetroCatalogFilePath
        '
        resources.ApplyResources(Me.grpWeldetroCatalogFilePath, "grpWeldetroCatalogFilePath")
        Me.grpWeldetroCatalogFilePath.Controls.Add(Me.txtCurrentCatalogFile)
        Me.grpWeldetroCatalogFilePath.Controls.Add(Me.btnBrowseCatalogLocation)
        Me.grpWeldetroCatalogFilePath.Controls.Add(Me.lblCatalogLocationLabel)
        Me.grpWeldetroCatalogFilePath.Name = "grpWeldetroCatalogFilePath"
        Me.grpWeldetroCatalogFilePath.TabStop = False
        '
        'txtCurrentCatalogFile
        '
        resources.ApplyResources(Me.txtCurrentCatalogFile, "txtCurrentCatalogFile")
        Me.txtCurrentCatalogFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurrentCatalogFile.Name = "txtCurrentCatalogFile"
        Me.txtCurrentCatalogFile.ReadOnly = True
        '
        'btnBrowseCatalogLocation
        '
        resources.ApplyResources(Me.btnBrowseCatalogLocation, "btnBrowseCatalogLocation")
        Me.btnBrowseCatalogLocation.Name = "btnBrowseCatalogLocation"
        Me.HelpProviderCatalogSetup.SetShowHelp(Me.btnBrowseCatalogLocation, CType(resources.GetObject("btnBrowseCatalogLocation.ShowHelp"), Boolean))
        Me.btnBrowseCatalogLocation.UseVisualStyleBackColor = True
        '
        'lblCatalogLocationLabel
        '
        resources.ApplyResources(Me.lblCatalogLocationLabel, "lblCatalogLocationLabel")
        Me.lblCatalogLocationLabel.Name = "lblCatalogLocationLabel"
        Me.HelpProviderCatalogSetup.SetShowHelp(Me.lblCatalogLocationLabel, CType(resources.GetObject("lblCatalogLocationLabel.ShowHelp"), Boolean))
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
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
        'btnSetAsDefault
        '
        resources.ApplyResources(Me.btnSetAsDefault, "btnSetAsDefault")
        Me.btnSetAsDefault.Name = "btnSetAsDefault"
        Me.HelpProviderCatalogSetup.SetShowHelp(Me.btnSetAsDefault, CType(resources.GetObject("btnSetAsDefault.ShowHelp"), Boolean))
        Me.btnSetAsDefault.UseVisualStyleBackColor = True
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'frmWeldetroCatalogSetup
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnSetAsDefault)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpWeldetroCatalogFilePath)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWeldetroCatalogSetup"
        Me.HelpProviderCatalogSetup.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.grpWeldetroCatalogFilePath.ResumeLayout(False)
        Me.grpWeldetroCatalogFilePath.PerformLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpWeldetroCatalogFilePath As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents HelpProviderCatalogSetup As System.Windows.Forms.HelpProvider
    Friend WithEvents lblCatalogLocationLabel As System.Windows.Forms.Label
    Friend WithEvents btnBrowseCatalogLocation As System.Windows.Forms.Button
    Friend WithEvents btnSetAsDefault As System.Windows.Forms.Button
    Friend WithEvents txtCurrentCatalogFile As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
End Class
