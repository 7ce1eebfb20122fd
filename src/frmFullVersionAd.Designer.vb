<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFullVersionAd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFullVersionAd))
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lnkMoreInfo = New System.Windows.Forms.LinkLabel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnBuyFullVers = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(12, 9)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(378, 57)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Description..."
        '
        'lnkMoreInfo
        '
        Me.lnkMoreInfo.AutoSize = True
        Me.lnkMoreInfo.Location = New System.Drawing.Point(12, 79)
        Me.lnkMoreInfo.Name = "lnkMoreInfo"
        Me.lnkMoreInfo.Size = New System.Drawing.Size(196, 13)
        Me.lnkMoreInfo.TabIndex = 1
        Me.lnkMoreInfo.TabStop = True
        Me.lnkMoreInfo.Text = "...more information to this function online"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(280, 149)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(110, 30)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnBuyFullVers
        '
        Me.btnBuyFullVers.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnBuyFullVers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuyFullVers.Location = New System.Drawing.Point(12, 149)
        Me.btnBuyFullVers.Name = "btnBuyFullVers"
        Me.btnBuyFullVers.Size = New System.Drawing.Size(262, 30)
        Me.btnBuyFullVers.TabIndex = 3
        Me.btnBuyFullVers.Text = "Buy Full Version"
        Me.btnBuyFullVers.UseVisualStyleBackColor = False
        '
        'frmFullVersionAd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(402, 186)
        Me.Controls.Add(Me.btnBuyFullVers)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lnkMoreInfo)
        Me.Controls.Add(Me.lblDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFullVersionAd"
        Me.Text = "Full Version required..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblDescription As Label
    Friend WithEvents lnkMoreInfo As LinkLabel
    Friend WithEvents btnClose As Button
    Friend WithEvents btnBuyFullVers As Button
End Class
