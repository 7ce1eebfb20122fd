<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalculator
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalculator))
        Me.lblResult = New System.Windows.Forms.Label()
        Me.btnCE = New System.Windows.Forms.Button()
        Me.pnlReSize = New System.Windows.Forms.Panel()
        Me.btnPerc = New System.Windows.Forms.Button()
        Me.btnDiv = New System.Windows.Forms.Button()
        Me.btnMult = New System.Windows.Forms.Button()
        Me.btn7 = New System.Windows.Forms.Button()
        Me.btn8 = New System.Windows.Forms.Button()
        Me.btn9 = New System.Windows.Forms.Button()
        Me.btnMin = New System.Windows.Forms.Button()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.btnPlus = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btnEnter = New System.Windows.Forms.Button()
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btnPoint = New System.Windows.Forms.Button()
        Me.btnSign = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblResult
        '
        Me.lblResult.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResult.Location = New System.Drawing.Point(12, 9)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(240, 32)
        Me.lblResult.TabIndex = 0
        Me.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCE
        '
        Me.btnCE.Location = New System.Drawing.Point(12, 59)
        Me.btnCE.Name = "btnCE"
        Me.btnCE.Size = New System.Drawing.Size(48, 39)
        Me.btnCE.TabIndex = 0
        Me.btnCE.TabStop = False
        Me.btnCE.Text = "CE"
        Me.btnCE.UseVisualStyleBackColor = True
        '
        'pnlReSize
        '
        Me.pnlReSize.BackgroundImage = My.Resources.Resources.DragChangeSize
        Me.pnlReSize.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlReSize.Location = New System.Drawing.Point(250, 307)
        Me.pnlReSize.Name = "pnlReSize"
        Me.pnlReSize.Size = New System.Drawing.Size(14, 14)
        Me.pnlReSize.TabIndex = 2
        '
        'btnPerc
        '
        Me.btnPerc.Location = New System.Drawing.Point(76, 59)
        Me.btnPerc.Name = "btnPerc"
        Me.btnPerc.Size = New System.Drawing.Size(48, 39)
        Me.btnPerc.TabIndex = 1
        Me.btnPerc.TabStop = False
        Me.btnPerc.Text = "%"
        Me.btnPerc.UseVisualStyleBackColor = True
        '
        'btnDiv
        '
        Me.btnDiv.Location = New System.Drawing.Point(140, 59)
        Me.btnDiv.Name = "btnDiv"
        Me.btnDiv.Size = New System.Drawing.Size(48, 39)
        Me.btnDiv.TabIndex = 2
        Me.btnDiv.TabStop = False
        Me.btnDiv.Text = "/"
        Me.btnDiv.UseVisualStyleBackColor = True
        '
        'btnMult
        '
        Me.btnMult.Location = New System.Drawing.Point(204, 59)
        Me.btnMult.Name = "btnMult"
        Me.btnMult.Size = New System.Drawing.Size(48, 39)
        Me.btnMult.TabIndex = 3
        Me.btnMult.TabStop = False
        Me.btnMult.Text = "x"
        Me.btnMult.UseVisualStyleBackColor = True
        '
        'btn7
        '
        Me.btn7.Location = New System.Drawing.Point(12, 111)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(48, 39)
        Me.btn7.TabIndex = 4
        Me.btn7.TabStop = False
        Me.btn7.Text = "7"
        Me.btn7.UseVisualStyleBackColor = True
        '
        'btn8
        '
        Me.btn8.Location = New System.Drawing.Point(76, 111)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(48, 39)
        Me.btn8.TabIndex = 5
        Me.btn8.TabStop = False
        Me.btn8.Text = "8"
        Me.btn8.UseVisualStyleBackColor = True
        '
        'btn9
        '
        Me.btn9.Location = New System.Drawing.Point(140, 111)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(48, 39)
        Me.btn9.TabIndex = 6
        Me.btn9.TabStop = False
        Me.btn9.Text = "9"
        Me.btn9.UseVisualStyleBackColor = True
        '
        'btnMin
        '
        Me.btnMin.Location = New System.Drawing.Point(204, 111)
        Me.btnMin.Name = "btnMin"
        Me.btnMin.Size = New System.Drawing.Size(48, 39)
        Me.btnMin.TabIndex = 7
        Me.btnMin.TabStop = False
        Me.btnMin.Text = "-"
        Me.btnMin.UseVisualStyleBackColor = True
        '
        'btn4
        '
        Me.btn4.Location = New System.Drawing.Point(12, 163)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(48, 39)
        Me.btn4.TabIndex = 8
        Me.btn4.TabStop = False
        Me.btn4.Text = "4"
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btn5
        '
        Me.btn5.Location = New System.Drawing.Point(76, 163)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(48, 39)
        Me.btn5.TabIndex = 9
        Me.btn5.TabStop = False
        Me.btn5.Text = "5"
        Me.btn5.UseVisualStyleBackColor = True
        '
        'btn6
        '
        Me.btn6.Location = New System.Drawing.Point(140, 163)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(48, 39)
        Me.btn6.TabIndex = 10
        Me.btn6.TabStop = False
        Me.btn6.Text = "6"
        Me.btn6.UseVisualStyleBackColor = True
        '
        'btnPlus
        '
        Me.btnPlus.Location = New System.Drawing.Point(204, 163)
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.Size = New System.Drawing.Size(48, 39)
        Me.btnPlus.TabIndex = 11
        Me.btnPlus.TabStop = False
        Me.btnPlus.Text = "+"
        Me.btnPlus.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.Location = New System.Drawing.Point(12, 215)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(48, 39)
        Me.btn1.TabIndex = 12
        Me.btn1.TabStop = False
        Me.btn1.Text = "1"
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.Location = New System.Drawing.Point(76, 215)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(48, 39)
        Me.btn2.TabIndex = 13
        Me.btn2.TabStop = False
        Me.btn2.Text = "2"
        Me.btn2.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.Location = New System.Drawing.Point(140, 215)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(48, 39)
        Me.btn3.TabIndex = 14
        Me.btn3.TabStop = False
        Me.btn3.Text = "3"
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btnEnter
        '
        Me.btnEnter.Location = New System.Drawing.Point(204, 215)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(48, 91)
        Me.btnEnter.TabIndex = 18
        Me.btnEnter.TabStop = False
        Me.btnEnter.Text = "="
        Me.btnEnter.UseVisualStyleBackColor = True
        '
        'btn0
        '
        Me.btn0.Location = New System.Drawing.Point(12, 267)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(48, 39)
        Me.btn0.TabIndex = 15
        Me.btn0.TabStop = False
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = True
        '
        'btnPoint
        '
        Me.btnPoint.Location = New System.Drawing.Point(76, 267)
        Me.btnPoint.Name = "btnPoint"
        Me.btnPoint.Size = New System.Drawing.Size(48, 39)
        Me.btnPoint.TabIndex = 16
        Me.btnPoint.TabStop = False
        Me.btnPoint.Text = "."
        Me.btnPoint.UseVisualStyleBackColor = True
        '
        'btnSign
        '
        Me.btnSign.Location = New System.Drawing.Point(140, 267)
        Me.btnSign.Name = "btnSign"
        Me.btnSign.Size = New System.Drawing.Size(48, 39)
        Me.btnSign.TabIndex = 17
        Me.btnSign.TabStop = False
        Me.btnSign.Text = "+/-"
        Me.btnSign.UseVisualStyleBackColor = True
        '
        'frmCalculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(264, 321)
        Me.Controls.Add(Me.pnlReSize)
        Me.Controls.Add(Me.btnEnter)
        Me.Controls.Add(Me.btnPlus)
        Me.Controls.Add(Me.btnSign)
        Me.Controls.Add(Me.btn3)
        Me.Controls.Add(Me.btnMin)
        Me.Controls.Add(Me.btn6)
        Me.Controls.Add(Me.btnPoint)
        Me.Controls.Add(Me.btn2)
        Me.Controls.Add(Me.btnMult)
        Me.Controls.Add(Me.btn5)
        Me.Controls.Add(Me.btn9)
        Me.Controls.Add(Me.btn0)
        Me.Controls.Add(Me.btn1)
        Me.Controls.Add(Me.btn8)
        Me.Controls.Add(Me.btn4)
        Me.Controls.Add(Me.btnDiv)
        Me.Controls.Add(Me.btn7)
        Me.Controls.Add(Me.btnPerc)
        Me.Controls.Add(Me.btnCE)
        Me.Controls.Add(Me.lblResult)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(600, 700)
        Me.MinimumSize = New System.Drawing.Size(280, 360)
        Me.Name = "frmCalculator"
        Me.Text = "Calculator..."
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblResult As Label
    Friend WithEvents btnCE As Button
    Friend WithEvents pnlReSize As Panel
    Friend WithEvents btnPerc As Button
    Friend WithEvents btnDiv As Button
    Friend WithEvents btnMult As Button
    Friend WithEvents btn7 As Button
    Friend WithEvents btn8 As Button
    Friend WithEvents btn9 As Button
    Friend WithEvents btnMin As Button
    Friend WithEvents btn4 As Button
    Friend WithEvents btn5 As Button
    Friend WithEvents btn6 As Button
    Friend WithEvents btnPlus As Button
    Friend WithEvents btn1 As Button
    Friend WithEvents btn2 As Button
    Friend WithEvents btn3 As Button
    Friend WithEvents btnEnter As Button
    Friend WithEvents btn0 As Button
    Friend WithEvents btnPoint As Button
    Friend WithEvents btnSign As Button
End Class
