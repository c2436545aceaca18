' Asks for a study name and enables OK only while the trimmed name is not empty and contains no
' "*". The error shown by ErrorProvider is also the record of validity: TextChanged sets or clears
' it, and IsInputValid reads it back through NoError.
Option Compare Text
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Resources
Imports UserInterface.modGlobalVariables

Public Class frmNewStudyName

    ' ****************************************************************************************************
    ' Description:  This form asks the user to input a study name.
    ' ****************************************************************************************************

    Private Sub frmRenameStudy_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        InitializeUIFont()

        ' An empty box at load leaves OK disabled until a valid name is typed.
        btnOK.Enabled = IsInputValid()
    End Sub

    Private Sub txtNewStudyName_TextChanged(sender As Object, e As System.EventArgs) Handles txtNewStudyName.TextChanged

        ' Trimming removes only the ends, so a "*" anywhere in the name still raises the error.
        If (txtNewStudyName.Text.Trim().Contains("*")) Then

            ' Set error for * character.
            ErrorProvider.SetError(txtNewStudyName, gRM.GetString("sInvalidStudyName"))
        Else

            ' Clear error.
            ErrorProvider.SetError(txtNewStudyName, String.Empty)
        End If

        btnOK.Enabled = IsInputValid()
    End Sub

    Private Sub InitializeUIFont()
        If gsLanguage = "zh-CHS" Then
            Me.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        End If
    End Sub

    Private Function IsInputValid() As Boolean
        ' Both checks are evaluated because And does not short-circuit. Whitespace-only text
        ' counts as empty.
        Return (txtNewStudyName.Text.Trim() <> String.Empty And NoError())
    End Function

    Private Function NoError() As Boolean
        ' Validity depends on the error text at 237, so clearing that error is what allows OK to
        ' be enabled again.
        Return (ErrorProvider.GetError(txtNewStudyName).Trim() = String.Empty)
    End Function

End Class
