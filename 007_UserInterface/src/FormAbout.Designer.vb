<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAbout
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAbout))
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.picUserInterfaceIcon = New System.Windows.Forms.PictureBox
        Me.lblProductInfo = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.panelBanner = New System.Windows.Forms.Panel
        Me.lblBuildDate = New System.Windows.Forms.Label
        Me.lblBuildNumber = New System.Windows.Forms.Label
        Me.lblProductVersion = New System.Windows.Forms.Label
        Me.lblBuildDateString = New System.Windows.Forms.Label
        Me.lblBuildNumberString = New System.Windows.Forms.Label
        Me.lblVersionString = New System.Windows.Forms.Label
        Me.HelpProviderAbout = New System.Windows.Forms.HelpProvider
        CType(Me.picUserInterfaceIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCopyright
        '
        resources.ApplyResources(Me.lblCopyright, "lblCopyright")
        Me.lblCopyright.Name = "lblCopyright"
        '
        'picUserInterfaceIcon
        '
        resources.ApplyResources(Me.picUserInterfaceIcon, "picUserInterfaceIcon")
        Me.picUserInterfaceIcon.BackColor = System.Drawing.Color.White
        Me.picUserInterfaceIcon.Name = "picUserInterfaceIcon"
        Me.picUserInterfaceIcon.TabStop = False
        '
        'lblProductInfo
        '
        resources.ApplyResources(Me.lblProductInfo, "lblProductInfo")
        Me.lblProductInfo.Name = "lblProductInfo"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'panelBanner
        '
        resources.ApplyResources(Me.panelBanner, "panelBanner")
        Me.panelBanner.Name = "panelBanner"
        '
        'lblBuildDate
        '
        resources.ApplyResources(Me.lblBuildDate, "lblBuildDate")
        Me.lblBuildDate.Name = "lblBuildDate"
        '
        'lblBuildNumber
        '
        resources.ApplyResources(Me.lblBuildNumber, "lblBuildNumber")
        Me.lblBuildNumber.Name = "lblBuildNumber"
        '
        'lblProductVersion
        '
        resources.ApplyResources(Me.lblProductVersion, "lblProductVersion")
        Me.lblProductVersion.Name = "lblProductVersion"
        '
        'lblBuildDateString
        '
        resources.ApplyResources(Me.lblBuildDateString, "lblBuildDateString")
        Me.lblBuildDateString.Name = "lblBuildDateString"
        '
        'lblBuildNumberString
        '
        resources.ApplyResources(Me.lblBuildNumberString, "lblBuildNumberString")
        Me.lblBuildNumberString.Name = "lblBuildNumberString"
        '
        'lblVersionString
        '
        resources.ApplyResources(Me.lblVersionString, "lblVersionString")
        Me.lblVersionString.Name = "lblVersionString"
        '
        'FormAbout
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.lblBuildDateString)
        Me.Controls.Add(Me.lblBuildNumberString)
        Me.Controls.Add(Me.lblVersionString)
        Me.Controls.Add(Me.lblBuildDate)
        Me.Controls.Add(Me.lblBuildNumber)
        Me.Controls.Add(Me.lblProductVersion)
        Me.Controls.Add(Me.panelBanner)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.picUserInterfaceIcon)
        Me.Controls.Add(Me.lblProductInfo)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAbout"
        Me.ShowInTaskbar = False
        CType(Me.picUserInterfaceIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents picUserInterfaceIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblProductInfo As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents panelBanner As System.Windows.Forms.Panel
    Friend WithEvents lblBuildDate As System.Windows.Forms.Label
    Friend WithEvents lblBuildNumber As System.Windows.Forms.Label
    Friend WithEvents lblProductVersion As System.Windows.Forms.Label
    Friend WithEvents lblBuildDateString As System.Windows.Forms.Label
    Friend WithEvents lblBuildNumberString As System.Windows.Forms.Label
    Friend WithEvents lblVersionString As System.Windows.Forms.Label
    Friend WithEvents HelpProviderAbout As System.Windows.Forms.HelpProvider
End Class
