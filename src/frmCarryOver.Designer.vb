<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCarryOver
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCarryOver))
        Me.dgvCarryOver = New System.Windows.Forms.DataGridView()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chkContCarryOver = New System.Windows.Forms.CheckBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnSelect = New System.Windows.Forms.Button()
        CType(Me.dgvCarryOver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvCarryOver
        '
        Me.dgvCarryOver.AllowUserToAddRows = False
        Me.dgvCarryOver.AllowUserToDeleteRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvCarryOver.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvCarryOver.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCarryOver.Location = New System.Drawing.Point(96, 61)
        Me.dgvCarryOver.MultiSelect = False
        Me.dgvCarryOver.Name = "dgvCarryOver"
        Me.dgvCarryOver.RowHeadersVisible = False
        Me.dgvCarryOver.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCarryOver.Size = New System.Drawing.Size(583, 228)
        Me.dgvCarryOver.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(569, 331)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 30)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(453, 331)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 30)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkContCarryOver
        '
        Me.chkContCarryOver.AutoSize = True
        Me.chkContCarryOver.Location = New System.Drawing.Point(96, 305)
        Me.chkContCarryOver.Name = "chkContCarryOver"
        Me.chkContCarryOver.Size = New System.Drawing.Size(343, 17)
        Me.chkContCarryOver.TabIndex = 3
        Me.chkContCarryOver.Text = "Keep on carrying over income and/or fixed expenses in the future..."
        Me.chkContCarryOver.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(96, 20)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(583, 38)
        Me.lblMessage.TabIndex = 4
        Me.lblMessage.Text = "...You have chosen the option to carry over income and fixed expenses automatical" &
    "ly in defined time spans. The following items will be carried over..."
        '
        'btnSelect
        '
        Me.btnSelect.BackgroundImage = Global.HouseholdAccountingBook.My.Resources.Resources.select_all
        Me.btnSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSelect.Location = New System.Drawing.Point(24, 61)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(35, 35)
        Me.btnSelect.TabIndex = 5
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'frmCarryOver
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(691, 373)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.chkContCarryOver)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.dgvCarryOver)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCarryOver"
        Me.Text = "frmCarryOver"
        CType(Me.dgvCarryOver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgvCarryOver As DataGridView
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents chkContCarryOver As CheckBox
    Friend WithEvents lblMessage As Label
    Friend WithEvents btnSelect As Button
End Class
