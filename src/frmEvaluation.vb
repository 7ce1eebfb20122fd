Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent creates and assigns the controls, so every WithEvents field below is
    ''' Nothing until it has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still released even if disposing the component
        ' list throws.
        Try
            ' When disposing is False, the call comes from the finalizer and other managed objects
            ' must not be touched. When the designer added no components, components stays
            ' Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs last, so the form's own handle is released after the components that
            ' depend on it.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents picEval As PictureBox
    Friend WithEvents lblOvervInc As Label
    Friend WithEvents lblOvervIncValue As Label
    Friend WithEvents lblOvervIncCurr As Label
    Friend WithEvents lblOvervExpFix As Label
    Friend WithEvents lblOvervExpFixCurr As Label
    Friend WithEvents lblOvervExpFixValue As Label
    Friend WithEvents lblOvervExpVar As Label
    Friend WithEvents lblOvervExpVarCurr As Label
    Friend WithEvents lblOvervExpVarValue As Label
    Friend WithEvents lblOvervLine As Label
    Friend WithEvents lblOvervProfit As Label
    Friend WithEvents lblOvervProfitCurr As Label
    Friend WithEvents lblOvervProfitValue As Label
    Friend WithEvents dgvDistribution As DataGridView
    Friend WithEvents grpOverv As GroupBox
    Friend WithEvents rdbOvervMonthly As RadioButton
    Friend WithEvents rdbOvervTotal As RadioButton
    Friend WithEvents grpDistr As GroupBox
    Friend WithEvents rdbDistrExpAll As RadioButton
    Friend WithEvents rdbDistrExpVar As RadioButton
    Friend WithEvents rdbDistrExpFix As RadioButton
    Friend WithEvents rdbDistrIncome As RadioButton
    Friend WithEvents lblShowValue As Label
    Friend WithEvents stsStatus As StatusStrip
    Friend WithEvents tslStatus As ToolStripStatusLabel
    Friend WithEvents cdlEval As ColorDialog
    Friend WithEvents cmnLegend As ContextMenuStrip
    Friend WithEvents cmnShowSubCateg As ToolStripMenuItem
    Friend WithEvents cmnChangeColor As ToolStripMenuItem
    Friend WithEvents cmnResetColors As ToolStripMenuItem
    Friend WithEvents prdEvalChart As Printing.PrintDocument
    Friend WithEvents pdlEvalChart As PrintDialog
    Friend WithEvents cmnSelectAll As ToolStripMenuItem
    Friend WithEvents cmnDeselectAll As ToolStripMenuItem
    Friend WithEvents btnDistrSelect As Button

#Region "Global variables"

    ' EvalName: contains the translated evaluation name (e. g. "evaluation")

    ' StartDate, EndDate: the evaluation is made for a period between the start date and the end date

    ' RemoteAccess: if remote access to the shared database is requested, the value is "true"

    ' TableName: contains the name of the table to be used for the evaluation

    ' Initialization of tool tips for buttons
    Dim ttpButtons() As ToolTip

    ' Standard button sizes
    Public BtnSizeBig40 = 46
    ''' <summary>
    ''' Like the field above, this has no As clause, so its static type is Object and the value 40
    ''' is stored boxed.
    ''' </summary>
    Public BtnSizeSmall40 = 40

    Private RePaint As Boolean
    Private SelectAll As Boolean

    ' Data tables
    ' TableViewEval...: table for displaying the evaluation in the DataGridView
    Public TableViewEvalInc As DataTable
    Public TableViewEvalExpFix As DataTable
    Public TableViewEvalExpVar As DataTable
    ''' <summary>
    ''' This has no "View" in its name, so it is kept separate from TableViewEvalExpAll below.
    ''' </summary>
    Private TableExpAll As DataTable
    Public TableViewEvalExpAll As DataTable
    ' TableDevelopment_...: Saves the table in which each row contains the evaluation results of a month
    Private TableMonthlyDistrInc As DataTable
    Private TableMonthlyDistrExpFix As DataTable
    Private TableMonthlyDistrExpVar As DataTable
    Private TableMonthlyDistrExpAll As DataTable
    ''' <summary>
    ''' These are arrays of DataTable, not single tables, so each element is a table of its own.
    ''' </summary>
    Private TableDevelopmentInc() As DataTable
    Private TableDevelopmentExpFix() As DataTable
    Private TableDevelopmentExpVar() As DataTable
    Private TableDevelopmentExpAll() As DataTable

    ' Sum_...: contains the name of the subcategory and the amount
    Public Sum_NameInc() As String
    Public Sum_NameExpFix() As String
    Public Sum_NameExpVar() As String
    Public Sum_NameExpAll() As String
    Public Sum_AmountInc() As Double
    Public Sum_AmountExpFix() As Double
    Public Sum_AmountExpVar() As Double
    Public Sum_AmountExpAll() As Double
    ' Sum_Show...: Saves which values are shown
    Private Sum_ShowInc() As Boolean
    Private Sum_ShowExpFix() As Boolean
    Private Sum_ShowExpVar() As Boolean
    Private Sum_ShowExpAll() As Boolean
    ' Sum total values
    Private EvalSumInc As Double
    Private EvalSumExpFix As Double
    Private EvalSumExpVar As Double
    Private EvalSumExpAll As Double

    ' Printing
    Private PrintFontNormal As New Font("Arial", 10, FontStyle.Regular)
    Private PrintFontNormal_Bold As New Font("Arial", 10, FontStyle.Bold)
    Private PrintFontSmall As New Font("Arial", 8, FontStyle.Regular)
    Private PrintLineSpacingNormalRel As Single = 1.3
    Private PrintLineSpacingNormalRel_Bold As Single = 1.3

#End Region

End Class
