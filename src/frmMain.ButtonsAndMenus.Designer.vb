Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTabExpVarTotal As Label
    Friend WithEvents lblTabExpVarAmount As Label
    Friend WithEvents lblTabExpVarCurr As Label
    Friend WithEvents btnIncDelete As Button
    Friend WithEvents btnIncEdit As Button
    Friend WithEvents btnExpFixDelete As Button
    Friend WithEvents btnExpFixEdit As Button
    Friend WithEvents btnExpVarDelete As Button
    Friend WithEvents btnExpVarEdit As Button
    Friend WithEvents btnRewUpdate As Button
    Friend WithEvents txtRewBalance As TextBox
    Friend WithEvents lblRewBalance As Label
    Friend WithEvents dgvRewPoints As DataGridView
    Friend WithEvents cmnContextIncExpFix As ContextMenuStrip
    Friend WithEvents cmnWeekly As ToolStripMenuItem
    Friend WithEvents cmnBiWeekly As ToolStripMenuItem
    Friend WithEvents cmnMonthly As ToolStripMenuItem
    Friend WithEvents cmnQuarterly As ToolStripMenuItem
    Friend WithEvents cmnSemiAnnual As ToolStripMenuItem
    Friend WithEvents cmnAnnual As ToolStripMenuItem
    Friend WithEvents cmnUserDefined As ToolStripMenuItem
    Friend WithEvents cmnNotCarryOver As ToolStripMenuItem
    Friend WithEvents btnExport As Button
    Friend WithEvents btnImport As Button
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents btnSearchNext As Button
    Friend WithEvents btnHelp As Button
    Friend WithEvents btnCalc As Button
    Friend WithEvents btnCurrCalc As Button
    Friend WithEvents btnRegister As Button
    Friend WithEvents btnDevelopment As Button
    Friend WithEvents btnExpenses As Button
    Friend WithEvents btnFullVersion As Button
End Class
