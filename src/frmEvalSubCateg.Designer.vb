<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvalSubCateg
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvalSubCateg))
        Me.stsStatus = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.picEvalSubCateg = New System.Windows.Forms.PictureBox()
        Me.dgvLegend = New System.Windows.Forms.DataGridView()
        Me.cmnLegend = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnChangeColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnResetColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.cdlEvalSubCateg = New System.Windows.Forms.ColorDialog()
        Me.lblShowValue = New System.Windows.Forms.Label()
        Me.pdlEvalSubCateg = New System.Windows.Forms.PrintDialog()
        Me.prdEvalSubCateg = New System.Drawing.Printing.PrintDocument()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.stsStatus.SuspendLayout()
        CType(Me.picEvalSubCateg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLegend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnLegend.SuspendLayout()
        Me.SuspendLayout()
        '
        'stsStatus
        '
        Me.stsStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus})
        Me.stsStatus.Location = New System.Drawing.Point(0, 498)
        Me.stsStatus.Name = "stsStatus"
        Me.stsStatus.Size = New System.Drawing.Size(867, 22)
        Me.stsStatus.TabIndex = 0
        Me.stsStatus.Text = "StatusStrip1"
        '
        'tslStatus
        '
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(0, 17)
        '
        'btnPrint
        '
        Me.btnPrint.BackgroundImage = My.Resources.Resources.print
        Me.btnPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrint.Location = New System.Drawing.Point(815, 12)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(40, 40)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'picEvalSubCateg
        '
        Me.picEvalSubCateg.Location = New System.Drawing.Point(257, 58)
        Me.picEvalSubCateg.Name = "picEvalSubCateg"
        Me.picEvalSubCateg.Size = New System.Drawing.Size(598, 425)
        Me.picEvalSubCateg.TabIndex = 2
        Me.picEvalSubCateg.TabStop = False
        '
        'dgvLegend
        '
        Me.dgvLegend.AllowUserToAddRows = False
        Me.dgvLegend.AllowUserToDeleteRows = False
        Me.dgvLegend.AllowUserToResizeRows = False
        Me.dgvLegend.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvLegend.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLegend.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLegend.ColumnHeadersVisible = False
        Me.dgvLegend.Location = New System.Drawing.Point(12, 58)
        Me.dgvLegend.MultiSelect = False
        Me.dgvLegend.Name = "dgvLegend"
        Me.dgvLegend.ReadOnly = True
        Me.dgvLegend.RowHeadersVisible = False
        Me.dgvLegend.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLegend.Size = New System.Drawing.Size(230, 425)
        Me.dgvLegend.TabIndex = 3
        '
        'cmnLegend
        '
        Me.cmnLegend.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnChangeColor, Me.cmnResetColor})
        Me.cmnLegend.Name = "cmnLegend"
        Me.cmnLegend.ShowImageMargin = False
        Me.cmnLegend.Size = New System.Drawing.Size(137, 48)
        '
        'cmnChangeColor
        '
        Me.cmnChangeColor.Name = "cmnChangeColor"
        Me.cmnChangeColor.Size = New System.Drawing.Size(136, 22)
        Me.cmnChangeColor.Text = "Change color..."
        '
        'cmnResetColor
        '
        Me.cmnResetColor.Name = "cmnResetColor"
        Me.cmnResetColor.Size = New System.Drawing.Size(136, 22)
        Me.cmnResetColor.Text = "Reset all colors..."
        '
        'lblShowValue
        '
        Me.lblShowValue.AutoSize = True
        Me.lblShowValue.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblShowValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShowValue.Location = New System.Drawing.Point(367, 274)
        Me.lblShowValue.Name = "lblShowValue"
        Me.lblShowValue.Padding = New System.Windows.Forms.Padding(5)
        Me.lblShowValue.UseCompatibleTextRendering = True
        Me.lblShowValue.Size = New System.Drawing.Size(46, 25)
        Me.lblShowValue.TabIndex = 4
        Me.lblShowValue.Text = "Value"
        '
        'pdlEvalSubCateg
        '
        Me.pdlEvalSubCateg.UseEXDialog = True
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(12, 26)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(40, 13)
        Me.lblTotal.TabIndex = 5
        Me.lblTotal.Text = "Total:"
        '
        'frmEvalSubCateg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(867, 520)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.lblShowValue)
        Me.Controls.Add(Me.dgvLegend)
        Me.Controls.Add(Me.picEvalSubCateg)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.stsStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(810, 505)
        Me.Name = "frmEvalSubCateg"
        Me.Text = "Sub Categories..."
        Me.stsStatus.ResumeLayout(False)
        Me.stsStatus.PerformLayout()
        CType(Me.picEvalSubCateg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLegend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnLegend.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents stsStatus As StatusStrip
    Friend WithEvents tslStatus As ToolStripStatusLabel
    Friend WithEvents btnPrint As Button
    Friend WithEvents picEvalSubCateg As PictureBox
    Friend WithEvents dgvLegend As DataGridView
    Friend WithEvents cmnLegend As ContextMenuStrip
    Friend WithEvents cmnChangeColor As ToolStripMenuItem
    Friend WithEvents cmnResetColor As ToolStripMenuItem
    Friend WithEvents cdlEvalSubCateg As ColorDialog
    Friend WithEvents lblShowValue As Label
    Friend WithEvents pdlEvalSubCateg As PrintDialog
    Friend WithEvents prdEvalSubCateg As Printing.PrintDocument
    Friend WithEvents lblTotal As Label
End Class
