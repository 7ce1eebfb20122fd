<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportConfirm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportConfirm))
        Me.lblWarningText = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnlExclamation = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'lblWarningText
        '
        Me.lblWarningText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarningText.Location = New System.Drawing.Point(12, 9)
        Me.lblWarningText.Name = "lblWarningText"
        Me.lblWarningText.Size = New System.Drawing.Size(273, 90)
        Me.lblWarningText.TabIndex = 0
        Me.lblWarningText.Text = "Warning Message"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(175, 142)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 25)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'pnlExclamation
        '
        Me.pnlExclamation.BackgroundImage = My.Resources.Resources.exclamation1
        Me.pnlExclamation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlExclamation.Location = New System.Drawing.Point(15, 107)
        Me.pnlExclamation.Name = "pnlExclamation"
        Me.pnlExclamation.Size = New System.Drawing.Size(60, 60)
        Me.pnlExclamation.TabIndex = 2
        '
        'frmImportConfirm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(295, 179)
        Me.Controls.Add(Me.pnlExclamation)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblWarningText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImportConfirm"
        Me.Text = "Import..."
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblWarningText As Label
    Friend WithEvents btnOK As Button
    Friend WithEvents pnlExclamation As Panel
End Class
