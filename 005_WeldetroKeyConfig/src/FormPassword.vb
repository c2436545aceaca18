' Shows a password dialog that closes with an OK result on Enter or a button click, and switches
' to another font for the zh-CHS language.
Option Compare Text
Imports System
Imports System.Drawing
Imports Microsoft.Win32
Imports System.Windows.Forms

Public Class FormPassword

   Private Sub txtPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyDown
      If e.KeyCode = Keys.Enter Then
         ' Routes Enter through the click handler so both paths set the same result.
         btnEnter_Click(sender, e)
      End If
   End Sub

   Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click

      Me.DialogResult = System.Windows.Forms.DialogResult.OK

      Me.Close()

   End Sub

   Private Sub FormPassword_Load(sender As Object, e As EventArgs) Handles Me.Load

      InitializeUIFont()

   End Sub

   Private Sub InitializeUIFont()

      ' Option Compare Text makes this match ignore case.
      If gsLanguage = "zh-CHS" Then

         Me.Font = New Font("Microsoft YaHei", 9)

      End If

   End Sub

End Class
