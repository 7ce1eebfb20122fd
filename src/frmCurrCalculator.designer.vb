<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCurrCalculator
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCurrCalculator))
        Me.txtOutPut = New System.Windows.Forms.TextBox()
        Me.txtInput = New System.Windows.Forms.TextBox()
        Me.cmbInput = New System.Windows.Forms.ComboBox()
        Me.cmbOutPut = New System.Windows.Forms.ComboBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblIsEqual = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtOutPut
        '
        Me.txtOutPut.Location = New System.Drawing.Point(12, 76)
        Me.txtOutPut.Name = "txtOutPut"
        Me.txtOutPut.Size = New System.Drawing.Size(138, 20)
        Me.txtOutPut.TabIndex = 2
        Me.txtOutPut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInput
        '
        Me.txtInput.Location = New System.Drawing.Point(12, 12)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.Size = New System.Drawing.Size(138, 20)
        Me.txtInput.TabIndex = 0
        Me.txtInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbInput
        '
        Me.cmbInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInput.FormattingEnabled = True
        Me.cmbInput.Location = New System.Drawing.Point(185, 12)
        Me.cmbInput.Name = "cmbInput"
        Me.cmbInput.Size = New System.Drawing.Size(84, 21)
        Me.cmbInput.TabIndex = 1
        '
        'cmbOutPut
        '
        Me.cmbOutPut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutPut.FormattingEnabled = True
        Me.cmbOutPut.Location = New System.Drawing.Point(185, 75)
        Me.cmbOutPut.Name = "cmbOutPut"
        Me.cmbOutPut.Size = New System.Drawing.Size(84, 21)
        Me.cmbOutPut.TabIndex = 3
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(12, 131)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(257, 70)
        Me.lblInfo.TabIndex = 2
        Me.lblInfo.Text = "Info"
        '
        'lblIsEqual
        '
        Me.lblIsEqual.Location = New System.Drawing.Point(11, 41)
        Me.lblIsEqual.Name = "lblIsEqual"
        Me.lblIsEqual.Size = New System.Drawing.Size(138, 26)
        Me.lblIsEqual.TabIndex = 3
        Me.lblIsEqual.Text = "...is equal to"
        Me.lblIsEqual.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmCurrCalculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(283, 210)
        Me.Controls.Add(Me.lblIsEqual)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.cmbOutPut)
        Me.Controls.Add(Me.cmbInput)
        Me.Controls.Add(Me.txtInput)
        Me.Controls.Add(Me.txtOutPut)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCurrCalculator"
        Me.Text = "Currency Calculator"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtOutPut As TextBox
    Friend WithEvents txtInput As TextBox
    Friend WithEvents cmbInput As ComboBox
    Friend WithEvents cmbOutPut As ComboBox
    Friend WithEvents lblInfo As Label
    Friend WithEvents lblIsEqual As Label
End Class
