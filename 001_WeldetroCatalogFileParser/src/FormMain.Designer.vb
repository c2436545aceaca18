<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.grpCatalogFile = New System.Windows.Forms.GroupBox()
        Me.txtCatalogFile = New System.Windows.Forms.TextBox()
        Me.btnBrowseCatalogFile = New System.Windows.Forms.Button()
        Me.grpParseTo = New System.Windows.Forms.GroupBox()
        Me.txtDestinationFolder = New System.Windows.Forms.TextBox()
        Me.btnBrowseDestinationFolder = New System.Windows.Forms.Button()
        Me.btnParse = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.grpCatalogFile.SuspendLayout()
        Me.grpParseTo.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpCatalogFile
        '
        resources.ApplyResources(Me.grpCatalogFile, "grpCatalogFile")
        Me.grpCatalogFile.Controls.Add(Me.txtCatalogFile)
        Me.grpCatalogFile.Controls.Add(Me.btnBrowseCatalogFile)
        Me.grpCatalogFile.Name = "grpCatalogFile"
        Me.grpCatalogFile.TabStop = False
        '
        'txtCatalogFile
        '
        resources.ApplyResources(Me.txtCatalogFile, "txtCatalogFile")
        Me.txtCatalogFile.BackColor = System.Drawing.SystemColors.Control
        Me.txtCatalogFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCatalogFile.ForeColor = System.Drawing.Color.Blue
        Me.txtCatalogFile.Name = "txtCatalogFile"
        '
        'btnBrowseCatalogFile
        '
        resources.ApplyResources(Me.btnBrowseCatalogFile, "btnBrowseCatalogFile")
        Me.btnBrowseCatalogFile.Name = "btnBrowseCatalogFile"
        Me.btnBrowseCatalogFile.UseVisualStyleBackColor = True
        '
        'grpParseTo
        '
        resources.ApplyResources(Me.grpParseTo, "grpParseTo")
        Me.grpParseTo.Controls.Add(Me.txtDestinationFolder)
        Me.grpParseTo.Controls.Add(Me.btnBrowseDestinationFolder)
        Me.grpParseTo.Name = "grpParseTo"
        Me.grpParseTo.TabStop = False
        '
        'txtDestinationFolder
        '
        resources.ApplyResources(Me.txtDestinationFolder, "txtDestinationFolder")
        Me.txtDestinationFolder.BackColor = System.Drawing.SystemColors.Control
        Me.txtDestinationFolder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDestinationFolder.ForeColor = System.Drawing.Color.Blue
        Me.txtDestinationFolder.Name = "txtDestinationFolder"
        '
        'btnBrowseDestinationFolder
        '
        resources.ApplyResources(Me.btnBrowseDestinationFolder, "btnBrowseDestinationFolder")
        Me.btnBrowseDestinationFolder.Name = "btnBrowseDestinationFolder"
        Me.btnBrowseDestinationFolder.UseVisualStyleBackColor = True
        '
        'btnParse
        '
        resources.ApplyResources(Me.btnParse, "btnParse")
        Me.btnParse.Name = "btnParse"
        Me.btnParse.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        resources.ApplyResources(Me.btnExit, "btnExit")
        Me.btnExit.Name = "btnExit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lblCopyright
        '
        resources.ApplyResources(Me.lblCopyright, "lblCopyright")
        Me.lblCopyright.Name = "lblCopyright"
        '
        'FormMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnParse)
        Me.Controls.Add(Me.grpParseTo)
        Me.Controls.Add(Me.grpCatalogFile)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMain"
        Me.grpCatalogFile.ResumeLayout(False)
        Me.grpCatalogFile.PerformLayout()
        Me.grpParseTo.ResumeLayout(False)
        Me.grpParseTo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpCatalogFile As System.Windows.Forms.GroupBox
    Friend WithEvents btnBrowseCatalogFile As System.Windows.Forms.Button
    Friend WithEvents grpParseTo As System.Windows.Forms.GroupBox
    Friend WithEvents btnBrowseDestinationFolder As System.Windows.Forms.Button
    Friend WithEvents txtCatalogFile As System.Windows.Forms.TextBox
    Friend WithEvents txtDestinationFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnParse As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblCopyright As System.Windows.Forms.Label

End Class
