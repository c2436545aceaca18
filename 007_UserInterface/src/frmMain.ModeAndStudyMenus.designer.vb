Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusStripMain As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStripMain As System.Windows.Forms.MenuStrip
    Friend WithEvents ModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_StandardProductionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gbWeldetroMode As System.Windows.Forms.GroupBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents gbPcdPP As System.Windows.Forms.GroupBox
    Friend WithEvents lblSelectMeasurementRoutine As System.Windows.Forms.Label
    Friend WithEvents StatusMessageLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectMeasurementRoutineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gbStatus As System.Windows.Forms.GroupBox
    Friend WithEvents lblOperatorMessage As System.Windows.Forms.Label
    Friend WithEvents gbPartInfo As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvKeySettings As System.Windows.Forms.DataGridView
    Friend WithEvents Study_SpecialCheckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_STUDYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_EMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_Type1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_Type2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_Type3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_MROToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_PreRunStudiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_OnePieceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_FivePieceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Study_ProcessCapabilityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
