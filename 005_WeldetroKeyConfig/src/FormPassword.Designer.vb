<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.DesignerCategory("Code")> _
Partial Class FormPassword
   Inherits System.Windows.Forms.Form

   'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

   'Wird vom Windows Form-Designer benötigt.
   Private components As System.ComponentModel.IContainer

   'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
   'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
   'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPassword))
    Me.txtPassword = New System.Windows.Forms.TextBox()
    Me.lblPassword = New System.Windows.Forms.Label()
    Me.btnEnter = New System.Windows.Forms.Button()
    Me.btnExit = New System.Windows.Forms.Button()
    Me.lblUserType = New System.Windows.Forms.Label()
    Me.cboUserType = New System.Windows.Forms.ComboBox()
    Me.SuspendLayout()
    '
    'txtPassword
    '
    resources.ApplyResources(Me.txtPassword, "txtPassword")
    Me.txtPassword.Name = "txtPassword"
    '
    'lblPassword
    '
    resources.ApplyResources(Me.lblPassword, "lblPassword")
    Me.lblPassword.Name = "lblPassword"
    '
    'btnEnter
    '
    resources.ApplyResources(Me.btnEnter, "btnEnter")
    Me.btnEnter.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.btnEnter.Name = "btnEnter"
    Me.btnEnter.UseVisualStyleBackColor = True
    '
    'btnExit
    '
    resources.ApplyResources(Me.btnExit, "btnExit")
    Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnExit.Name = "btnExit"
    Me.btnExit.UseVisualStyleBackColor = True
    '
    'lblUserType
    '
    resources.ApplyResources(Me.lblUserType, "lblUserType")
    Me.lblUserType.Name = "lblUserType"
    '
    'cboUserType
    '
    resources.ApplyResources(Me.cboUserType, "cboUserType")
    Me.cboUserType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboUserType.FormattingEnabled = True
    Me.cboUserType.Items.AddRange(New Object() {resources.GetString("cboUserType.Items")})
    Me.cboUserType.Name = "cboUserType"
    '
    'FormPassword
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ControlBox = False
    Me.Controls.Add(Me.cboUserType)
    Me.Controls.Add(Me.lblUserType)
    Me.Controls.Add(Me.btnExit)
    Me.Controls.Add(Me.btnEnter)
    Me.Controls.Add(Me.lblPassword)
    Me.Controls.Add(Me.txtPassword)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FormPassword"
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
   Friend WithEvents txtPassword As System.Windows.Forms.TextBox
   Friend WithEvents lblPassword As System.Windows.Forms.Label
   Friend WithEvents btnEnter As System.Windows.Forms.Button
   Friend WithEvents btnExit As System.Windows.Forms.Button
   Friend WithEvents lblUserType As System.Windows.Forms.Label
   Friend WithEvents cboUserType As System.Windows.Forms.ComboBox
End Class
