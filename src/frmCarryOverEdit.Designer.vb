<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCarryOverEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCarryOverEdit))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblAmount = New System.Windows.Forms.Label()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.lblAmountCurr = New System.Windows.Forms.Label()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.cmbInterval = New System.Windows.Forms.ComboBox()
        Me.lblEvery = New System.Windows.Forms.Label()
        Me.nudInterval = New System.Windows.Forms.NumericUpDown()
        Me.cmbEvery = New System.Windows.Forms.ComboBox()
        CType(Me.nudInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(137, 134)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblAmount
        '
        Me.lblAmount.AutoSize = True
        Me.lblAmount.Location = New System.Drawing.Point(12, 13)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(43, 13)
        Me.lblAmount.TabIndex = 1
        Me.lblAmount.Text = "Amount"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(84, 10)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(117, 20)
        Me.txtAmount.TabIndex = 2
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAmountCurr
        '
        Me.lblAmountCurr.AutoSize = True
        Me.lblAmountCurr.Location = New System.Drawing.Point(218, 13)
        Me.lblAmountCurr.Name = "lblAmountCurr"
        Me.lblAmountCurr.Size = New System.Drawing.Size(29, 13)
        Me.lblAmountCurr.TabIndex = 3
        Me.lblAmountCurr.Text = "CAD"
        Me.lblAmountCurr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Location = New System.Drawing.Point(12, 51)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(42, 13)
        Me.lblInterval.TabIndex = 4
        Me.lblInterval.Text = "Interval"
        '
        'cmbInterval
        '
        Me.cmbInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterval.FormattingEnabled = True
        Me.cmbInterval.Location = New System.Drawing.Point(84, 48)
        Me.cmbInterval.Name = "cmbInterval"
        Me.cmbInterval.Size = New System.Drawing.Size(163, 21)
        Me.cmbInterval.TabIndex = 5
        '
        'lblEvery
        '
        Me.lblEvery.AutoSize = True
        Me.lblEvery.Location = New System.Drawing.Point(45, 89)
        Me.lblEvery.Name = "lblEvery"
        Me.lblEvery.Size = New System.Drawing.Size(33, 13)
        Me.lblEvery.TabIndex = 6
        Me.lblEvery.Text = "every"
        Me.lblEvery.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudInterval
        '
        Me.nudInterval.Location = New System.Drawing.Point(84, 87)
        Me.nudInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudInterval.Name = "nudInterval"
        Me.nudInterval.Size = New System.Drawing.Size(38, 20)
        Me.nudInterval.TabIndex = 7
        Me.nudInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmbEvery
        '
        Me.cmbEvery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEvery.FormattingEnabled = True
        Me.cmbEvery.Location = New System.Drawing.Point(137, 86)
        Me.cmbEvery.Name = "cmbEvery"
        Me.cmbEvery.Size = New System.Drawing.Size(110, 21)
        Me.cmbEvery.TabIndex = 8
        '
        'frmCarryOverEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(259, 174)
        Me.Controls.Add(Me.cmbEvery)
        Me.Controls.Add(Me.nudInterval)
        Me.Controls.Add(Me.lblEvery)
        Me.Controls.Add(Me.cmbInterval)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.lblAmountCurr)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCarryOverEdit"
        Me.Text = "Edit time frame..."
        CType(Me.nudInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOK As Button
    Friend WithEvents lblAmount As Label
    Friend WithEvents txtAmount As TextBox
    Friend WithEvents lblAmountCurr As Label
    Friend WithEvents lblInterval As Label
    Friend WithEvents cmbInterval As ComboBox
    Friend WithEvents lblEvery As Label
    Friend WithEvents nudInterval As NumericUpDown
    Friend WithEvents cmbEvery As ComboBox
End Class
