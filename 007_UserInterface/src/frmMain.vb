' Declares part of the main window class: nine language menu items bound with WithEvents so event
' handlers elsewhere in the class can attach, two private state fields, and a Dispose override
' that releases designer-created components before the base form cleans up.
#Region "Option Statement"
Option Strict On
Option Explicit On

#End Region 'Option Statement

Imports System.Threading

#Region "Change History"
#End Region 'Change History

<System.ComponentModel.DesignerCategory("Code")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets Handles clauses in this class wire to these items; assigning a new
    ''' item to a field moves its handlers to that item.
    ''' </summary>
    Friend WithEvents menuFrench As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuGerman As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSpanish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuPortuguese As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuJapanese As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuKorean As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSwedish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuPolish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuTurkish As System.Windows.Forms.ToolStripMenuItem

#Region "Declaration-Area"

    ' Variables

    ' Event sources of the measurement software

    Private MyTerminationType As Integer
    Private InitializedDataGridComplete As Boolean

#End Region ' Declaration-Area

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose; when called from finalization, or
        ' when no component container was created, only the base cleanup runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
