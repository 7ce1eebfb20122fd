<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.tabOptions = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.chkGenShowCharPassWord = New System.Windows.Forms.CheckBox()
        Me.lblGenPassWordConf = New System.Windows.Forms.Label()
        Me.txtGenPassWordConf = New System.Windows.Forms.TextBox()
        Me.txtGenPassWord = New System.Windows.Forms.TextBox()
        Me.btnGenColWidthReset = New System.Windows.Forms.Button()
        Me.chkGenPassWord = New System.Windows.Forms.CheckBox()
        Me.grpGenAutomaticCarryOver = New System.Windows.Forms.GroupBox()
        Me.btnGenManageCarryOver = New System.Windows.Forms.Button()
        Me.chkGenCarryOverExpFix = New System.Windows.Forms.CheckBox()
        Me.chkGenCarryOverInc = New System.Windows.Forms.CheckBox()
        Me.chkGenSaveDefaultValues = New System.Windows.Forms.CheckBox()
        Me.chkGenSaveColWidth = New System.Windows.Forms.CheckBox()
        Me.chkGenRemarks = New System.Windows.Forms.CheckBox()
        Me.cmbGenLanguage = New System.Windows.Forms.ComboBox()
        Me.lblGenLanguage = New System.Windows.Forms.Label()
        Me.tabCategories = New System.Windows.Forms.TabPage()
        Me.btnCategSort = New System.Windows.Forms.Button()
        Me.btnCategUp = New System.Windows.Forms.Button()
        Me.btnCategDown = New System.Windows.Forms.Button()
        Me.lstCateg = New System.Windows.Forms.ListBox()
        Me.pnlCategConnect = New System.Windows.Forms.Panel()
        Me.btnSubCategNew = New System.Windows.Forms.Button()
        Me.btnSubCategDel = New System.Windows.Forms.Button()
        Me.btnCategNew = New System.Windows.Forms.Button()
        Me.btnSubCategEdit = New System.Windows.Forms.Button()
        Me.btnCategDel = New System.Windows.Forms.Button()
        Me.btnCategEdit = New System.Windows.Forms.Button()
        Me.lstSubCateg = New System.Windows.Forms.ListBox()
        Me.lblCategSubCateg = New System.Windows.Forms.Label()
        Me.lblCategCategories = New System.Windows.Forms.Label()
        Me.rdbCategExpVar = New System.Windows.Forms.RadioButton()
        Me.rdbCategExpFix = New System.Windows.Forms.RadioButton()
        Me.rdbCategInc = New System.Windows.Forms.RadioButton()
        Me.tabCurrency = New System.Windows.Forms.TabPage()
        Me.pnlCurInfoExchRate = New System.Windows.Forms.Panel()
        Me.lblCurFixExchRateCurr = New System.Windows.Forms.Label()
        Me.txtCurFixExchRate = New System.Windows.Forms.TextBox()
        Me.lblCurFixExchRate = New System.Windows.Forms.Label()
        Me.lblCurrExchRate = New System.Windows.Forms.Label()
        Me.rdbCurrUseFixExchRate = New System.Windows.Forms.RadioButton()
        Me.rdbCurrUseCurrExchRate = New System.Windows.Forms.RadioButton()
        Me.cmbCurrCurrency = New System.Windows.Forms.ComboBox()
        Me.lblCurrCurrency = New System.Windows.Forms.Label()
        Me.tabRewPoints = New System.Windows.Forms.TabPage()
        Me.lblRewDate = New System.Windows.Forms.Label()
        Me.lblRewRemarksValue = New System.Windows.Forms.Label()
        Me.lblRewRemarks = New System.Windows.Forms.Label()
        Me.lblRewURL = New System.Windows.Forms.Label()
        Me.lblRewLink = New System.Windows.Forms.LinkLabel()
        Me.btnRewNew = New System.Windows.Forms.Button()
        Me.btnRewEdit = New System.Windows.Forms.Button()
        Me.btnRewDel = New System.Windows.Forms.Button()
        Me.lstRewAccounts = New System.Windows.Forms.ListBox()
        Me.chkRewShowRewPointAcc = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ttpHelpCurr = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabOptions.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.grpGenAutomaticCarryOver.SuspendLayout()
        Me.tabCategories.SuspendLayout()
        Me.tabCurrency.SuspendLayout()
        Me.tabRewPoints.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.tabGeneral)
        Me.tabOptions.Controls.Add(Me.tabCategories)
        Me.tabOptions.Controls.Add(Me.tabCurrency)
        Me.tabOptions.Controls.Add(Me.tabRewPoints)
        Me.tabOptions.Location = New System.Drawing.Point(12, 12)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Padding = New System.Drawing.Point(10, 10)
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(665, 345)
        Me.tabOptions.TabIndex = 0
        Me.tabOptions.TabStop = False
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.chkGenShowCharPassWord)
        Me.tabGeneral.Controls.Add(Me.lblGenPassWordConf)
        Me.tabGeneral.Controls.Add(Me.txtGenPassWordConf)
        Me.tabGeneral.Controls.Add(Me.txtGenPassWord)
        Me.tabGeneral.Controls.Add(Me.btnGenColWidthReset)
        Me.tabGeneral.Controls.Add(Me.chkGenPassWord)
        Me.tabGeneral.Controls.Add(Me.grpGenAutomaticCarryOver)
        Me.tabGeneral.Controls.Add(Me.chkGenSaveColWidth)
        Me.tabGeneral.Controls.Add(Me.chkGenRemarks)
        Me.tabGeneral.Controls.Add(Me.cmbGenLanguage)
        Me.tabGeneral.Controls.Add(Me.lblGenLanguage)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 36)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(657, 305)
        Me.tabGeneral.TabIndex = 1
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'chkGenShowCharPassWord
        '
        Me.chkGenShowCharPassWord.AutoSize = True
        Me.chkGenShowCharPassWord.Location = New System.Drawing.Point(460, 232)
        Me.chkGenShowCharPassWord.Name = "chkGenShowCharPassWord"
        Me.chkGenShowCharPassWord.Size = New System.Drawing.Size(115, 17)
        Me.chkGenShowCharPassWord.TabIndex = 11
        Me.chkGenShowCharPassWord.Text = "Show characters..."
        Me.chkGenShowCharPassWord.UseVisualStyleBackColor = True
        '
        'lblGenPassWordConf
        '
        Me.lblGenPassWordConf.AutoSize = True
        Me.lblGenPassWordConf.Location = New System.Drawing.Point(200, 267)
        Me.lblGenPassWordConf.Name = "lblGenPassWordConf"
        Me.lblGenPassWordConf.Size = New System.Drawing.Size(76, 13)
        Me.lblGenPassWordConf.TabIndex = 6
        Me.lblGenPassWordConf.Text = "Please confirm"
        Me.lblGenPassWordConf.Visible = False
        '
        'txtGenPassWordConf
        '
        Me.txtGenPassWordConf.Location = New System.Drawing.Point(300, 264)
        Me.txtGenPassWordConf.Name = "txtGenPassWordConf"
        Me.txtGenPassWordConf.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtGenPassWordConf.Size = New System.Drawing.Size(131, 20)
        Me.txtGenPassWordConf.TabIndex = 10
        '
        'txtGenPassWord
        '
        Me.txtGenPassWord.Enabled = False
        Me.txtGenPassWord.Location = New System.Drawing.Point(300, 229)
        Me.txtGenPassWord.Name = "txtGenPassWord"
        Me.txtGenPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtGenPassWord.Size = New System.Drawing.Size(131, 20)
        Me.txtGenPassWord.TabIndex = 9
        '
        'btnGenColWidthReset
        '
        Me.btnGenColWidthReset.Location = New System.Drawing.Point(300, 81)
        Me.btnGenColWidthReset.Name = "btnGenColWidthReset"
        Me.btnGenColWidthReset.Size = New System.Drawing.Size(89, 22)
        Me.btnGenColWidthReset.TabIndex = 3
        Me.btnGenColWidthReset.Text = "Reset"
        Me.btnGenColWidthReset.UseVisualStyleBackColor = True
        '
        'chkGenPassWord
        '
        Me.chkGenPassWord.AutoSize = True
        Me.chkGenPassWord.Location = New System.Drawing.Point(15, 231)
        Me.chkGenPassWord.Name = "chkGenPassWord"
        Me.chkGenPassWord.Size = New System.Drawing.Size(157, 17)
        Me.chkGenPassWord.TabIndex = 8
        Me.chkGenPassWord.Text = "Enable password protection"
        Me.chkGenPassWord.UseVisualStyleBackColor = True
        '
        'grpGenAutomaticCarryOver
        '
        Me.grpGenAutomaticCarryOver.Controls.Add(Me.btnGenManageCarryOver)
        Me.grpGenAutomaticCarryOver.Controls.Add(Me.chkGenCarryOverExpFix)
        Me.grpGenAutomaticCarryOver.Controls.Add(Me.chkGenCarryOverInc)
        Me.grpGenAutomaticCarryOver.Controls.Add(Me.chkGenSaveDefaultValues)
        Me.grpGenAutomaticCarryOver.Location = New System.Drawing.Point(9, 119)
        Me.grpGenAutomaticCarryOver.Name = "grpGenAutomaticCarryOver"
        Me.grpGenAutomaticCarryOver.Size = New System.Drawing.Size(642, 95)
        Me.grpGenAutomaticCarryOver.TabIndex = 2
        Me.grpGenAutomaticCarryOver.TabStop = False
        '
        'btnGenManageCarryOver
        '
        Me.btnGenManageCarryOver.Location = New System.Drawing.Point(538, 61)
        Me.btnGenManageCarryOver.Name = "btnGenManageCarryOver"
        Me.btnGenManageCarryOver.Size = New System.Drawing.Size(89, 22)
        Me.btnGenManageCarryOver.TabIndex = 7
        Me.btnGenManageCarryOver.Text = "Manage..."
        Me.btnGenManageCarryOver.UseVisualStyleBackColor = True
        '
        'chkGenCarryOverExpFix
        '
        Me.chkGenCarryOverExpFix.AutoSize = True
        Me.chkGenCarryOverExpFix.Location = New System.Drawing.Point(6, 65)
        Me.chkGenCarryOverExpFix.Name = "chkGenCarryOverExpFix"
        Me.chkGenCarryOverExpFix.Size = New System.Drawing.Size(211, 17)
        Me.chkGenCarryOverExpFix.TabIndex = 6
        Me.chkGenCarryOverExpFix.Text = "Carry over fixed expenses automatically"
        Me.chkGenCarryOverExpFix.UseVisualStyleBackColor = True
        '
        'chkGenCarryOverInc
        '
        Me.chkGenCarryOverInc.AutoSize = True
        Me.chkGenCarryOverInc.Location = New System.Drawing.Point(6, 42)
        Me.chkGenCarryOverInc.Name = "chkGenCarryOverInc"
        Me.chkGenCarryOverInc.Size = New System.Drawing.Size(175, 17)
        Me.chkGenCarryOverInc.TabIndex = 5
        Me.chkGenCarryOverInc.Text = "Carry over income automatically"
        Me.chkGenCarryOverInc.UseVisualStyleBackColor = True
        '
        'chkGenSaveDefaultValues
        '
        Me.chkGenSaveDefaultValues.AutoSize = True
        Me.chkGenSaveDefaultValues.Location = New System.Drawing.Point(6, 19)
        Me.chkGenSaveDefaultValues.Name = "chkGenSaveDefaultValues"
        Me.chkGenSaveDefaultValues.Size = New System.Drawing.Size(379, 17)
        Me.chkGenSaveDefaultValues.TabIndex = 4
        Me.chkGenSaveDefaultValues.Text = "Save default values for income and fix expenses and suggest automatically"
        Me.chkGenSaveDefaultValues.UseVisualStyleBackColor = True
        '
        'chkGenSaveColWidth
        '
        Me.chkGenSaveColWidth.AutoSize = True
        Me.chkGenSaveColWidth.Location = New System.Drawing.Point(15, 85)
        Me.chkGenSaveColWidth.Name = "chkGenSaveColWidth"
        Me.chkGenSaveColWidth.Size = New System.Drawing.Size(179, 17)
        Me.chkGenSaveColWidth.TabIndex = 2
        Me.chkGenSaveColWidth.Text = "Automatically save column width"
        Me.chkGenSaveColWidth.UseVisualStyleBackColor = True
        '
        'chkGenRemarks
        '
        Me.chkGenRemarks.AutoSize = True
        Me.chkGenRemarks.Location = New System.Drawing.Point(15, 52)
        Me.chkGenRemarks.Name = "chkGenRemarks"
        Me.chkGenRemarks.Size = New System.Drawing.Size(189, 17)
        Me.chkGenRemarks.TabIndex = 1
        Me.chkGenRemarks.Text = "Enable additional remarks for items"
        Me.chkGenRemarks.UseVisualStyleBackColor = True
        '
        'cmbGenLanguage
        '
        Me.cmbGenLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGenLanguage.FormattingEnabled = True
        Me.cmbGenLanguage.Location = New System.Drawing.Point(78, 12)
        Me.cmbGenLanguage.Name = "cmbGenLanguage"
        Me.cmbGenLanguage.Size = New System.Drawing.Size(100, 21)
        Me.cmbGenLanguage.TabIndex = 0
        '
        'lblGenLanguage
        '
        Me.lblGenLanguage.AutoSize = True
        Me.lblGenLanguage.Location = New System.Drawing.Point(6, 15)
        Me.lblGenLanguage.Name = "lblGenLanguage"
        Me.lblGenLanguage.Size = New System.Drawing.Size(55, 13)
        Me.lblGenLanguage.TabIndex = 0
        Me.lblGenLanguage.Text = "Language"
        '
        'tabCategories
        '
        Me.tabCategories.Controls.Add(Me.btnCategSort)
        Me.tabCategories.Controls.Add(Me.btnCategUp)
        Me.tabCategories.Controls.Add(Me.btnCategDown)
        Me.tabCategories.Controls.Add(Me.lstCateg)
        Me.tabCategories.Controls.Add(Me.pnlCategConnect)
        Me.tabCategories.Controls.Add(Me.btnSubCategNew)
        Me.tabCategories.Controls.Add(Me.btnSubCategDel)
        Me.tabCategories.Controls.Add(Me.btnCategNew)
        Me.tabCategories.Controls.Add(Me.btnSubCategEdit)
        Me.tabCategories.Controls.Add(Me.btnCategDel)
        Me.tabCategories.Controls.Add(Me.btnCategEdit)
        Me.tabCategories.Controls.Add(Me.lstSubCateg)
        Me.tabCategories.Controls.Add(Me.lblCategSubCateg)
        Me.tabCategories.Controls.Add(Me.lblCategCategories)
        Me.tabCategories.Controls.Add(Me.rdbCategExpVar)
        Me.tabCategories.Controls.Add(Me.rdbCategExpFix)
        Me.tabCategories.Controls.Add(Me.rdbCategInc)
        Me.tabCategories.Location = New System.Drawing.Point(4, 36)
        Me.tabCategories.Name = "tabCategories"
        Me.tabCategories.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCategories.Size = New System.Drawing.Size(657, 305)
        Me.tabCategories.TabIndex = 0
        Me.tabCategories.Text = "Categories"
        Me.tabCategories.UseVisualStyleBackColor = True
        '
        'btnCategSort
        '
        Me.btnCategSort.BackgroundImage = My.Resources.Resources.abc_up_22
        Me.btnCategSort.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCategSort.Location = New System.Drawing.Point(547, 53)
        Me.btnCategSort.Name = "btnCategSort"
        Me.btnCategSort.Size = New System.Drawing.Size(35, 35)
        Me.btnCategSort.TabIndex = 11
        Me.btnCategSort.UseVisualStyleBackColor = True
        '
        'btnCategUp
        '
        Me.btnCategUp.BackgroundImage = My.Resources.Resources.up_small_22
        Me.btnCategUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCategUp.Location = New System.Drawing.Point(547, 144)
        Me.btnCategUp.Name = "btnCategUp"
        Me.btnCategUp.Size = New System.Drawing.Size(35, 35)
        Me.btnCategUp.TabIndex = 12
        Me.btnCategUp.UseVisualStyleBackColor = True
        '
        'btnCategDown
        '
        Me.btnCategDown.BackgroundImage = My.Resources.Resources.down_small_22
        Me.btnCategDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCategDown.Location = New System.Drawing.Point(547, 191)
        Me.btnCategDown.Name = "btnCategDown"
        Me.btnCategDown.Size = New System.Drawing.Size(35, 35)
        Me.btnCategDown.TabIndex = 13
        Me.btnCategDown.UseVisualStyleBackColor = True
        '
        'lstCateg
        '
        Me.lstCateg.FormattingEnabled = True
        Me.lstCateg.Location = New System.Drawing.Point(169, 53)
        Me.lstCateg.Name = "lstCateg"
        Me.lstCateg.Size = New System.Drawing.Size(148, 173)
        Me.lstCateg.TabIndex = 3
        '
        'pnlCategConnect
        '
        Me.pnlCategConnect.BackgroundImage = My.Resources.Resources.connection_categ
        Me.pnlCategConnect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlCategConnect.Location = New System.Drawing.Point(314, 31)
        Me.pnlCategConnect.Name = "pnlCategConnect"
        Me.pnlCategConnect.Size = New System.Drawing.Size(54, 40)
        Me.pnlCategConnect.TabIndex = 10
        '
        'btnSubCategNew
        '
        Me.btnSubCategNew.Location = New System.Drawing.Point(465, 232)
        Me.btnSubCategNew.Name = "btnSubCategNew"
        Me.btnSubCategNew.Size = New System.Drawing.Size(53, 35)
        Me.btnSubCategNew.TabIndex = 10
        Me.btnSubCategNew.Text = "New..."
        Me.btnSubCategNew.UseVisualStyleBackColor = True
        '
        'btnSubCategDel
        '
        Me.btnSubCategDel.BackgroundImage = My.Resources.Resources.delete
        Me.btnSubCategDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSubCategDel.Location = New System.Drawing.Point(418, 232)
        Me.btnSubCategDel.Name = "btnSubCategDel"
        Me.btnSubCategDel.Size = New System.Drawing.Size(35, 35)
        Me.btnSubCategDel.TabIndex = 9
        Me.btnSubCategDel.UseVisualStyleBackColor = True
        '
        'btnCategNew
        '
        Me.btnCategNew.Location = New System.Drawing.Point(263, 232)
        Me.btnCategNew.Name = "btnCategNew"
        Me.btnCategNew.Size = New System.Drawing.Size(53, 35)
        Me.btnCategNew.TabIndex = 6
        Me.btnCategNew.Text = "New..."
        Me.btnCategNew.UseVisualStyleBackColor = True
        '
        'btnSubCategEdit
        '
        Me.btnSubCategEdit.BackgroundImage = My.Resources.Resources.edit
        Me.btnSubCategEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSubCategEdit.Location = New System.Drawing.Point(371, 232)
        Me.btnSubCategEdit.Name = "btnSubCategEdit"
        Me.btnSubCategEdit.Size = New System.Drawing.Size(35, 35)
        Me.btnSubCategEdit.TabIndex = 8
        Me.btnSubCategEdit.UseVisualStyleBackColor = True
        '
        'btnCategDel
        '
        Me.btnCategDel.BackgroundImage = My.Resources.Resources.delete
        Me.btnCategDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCategDel.Location = New System.Drawing.Point(216, 232)
        Me.btnCategDel.Name = "btnCategDel"
        Me.btnCategDel.Size = New System.Drawing.Size(35, 35)
        Me.btnCategDel.TabIndex = 5
        Me.btnCategDel.UseVisualStyleBackColor = True
        '
        'btnCategEdit
        '
        Me.btnCategEdit.BackgroundImage = My.Resources.Resources.edit
        Me.btnCategEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCategEdit.Location = New System.Drawing.Point(169, 232)
        Me.btnCategEdit.Name = "btnCategEdit"
        Me.btnCategEdit.Size = New System.Drawing.Size(35, 35)
        Me.btnCategEdit.TabIndex = 4
        Me.btnCategEdit.UseVisualStyleBackColor = True
        '
        'lstSubCateg
        '
        Me.lstSubCateg.FormattingEnabled = True
        Me.lstSubCateg.Location = New System.Drawing.Point(370, 79)
        Me.lstSubCateg.Name = "lstSubCateg"
        Me.lstSubCateg.Size = New System.Drawing.Size(148, 147)
        Me.lstSubCateg.TabIndex = 7
        '
        'lblCategSubCateg
        '
        Me.lblCategSubCateg.AutoSize = True
        Me.lblCategSubCateg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategSubCateg.Location = New System.Drawing.Point(368, 58)
        Me.lblCategSubCateg.Name = "lblCategSubCateg"
        Me.lblCategSubCateg.Size = New System.Drawing.Size(92, 13)
        Me.lblCategSubCateg.TabIndex = 5
        Me.lblCategSubCateg.Text = "Sub categories"
        '
        'lblCategCategories
        '
        Me.lblCategCategories.AutoSize = True
        Me.lblCategCategories.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategCategories.Location = New System.Drawing.Point(166, 26)
        Me.lblCategCategories.Name = "lblCategCategories"
        Me.lblCategCategories.Size = New System.Drawing.Size(67, 13)
        Me.lblCategCategories.TabIndex = 4
        Me.lblCategCategories.Text = "Categories"
        '
        'rdbCategExpVar
        '
        Me.rdbCategExpVar.AutoSize = True
        Me.rdbCategExpVar.Location = New System.Drawing.Point(15, 100)
        Me.rdbCategExpVar.Name = "rdbCategExpVar"
        Me.rdbCategExpVar.Size = New System.Drawing.Size(112, 17)
        Me.rdbCategExpVar.TabIndex = 2
        Me.rdbCategExpVar.Text = "Variable Expenses"
        Me.rdbCategExpVar.UseVisualStyleBackColor = True
        '
        'rdbCategExpFix
        '
        Me.rdbCategExpFix.AutoSize = True
        Me.rdbCategExpFix.Location = New System.Drawing.Point(15, 62)
        Me.rdbCategExpFix.Name = "rdbCategExpFix"
        Me.rdbCategExpFix.Size = New System.Drawing.Size(99, 17)
        Me.rdbCategExpFix.TabIndex = 1
        Me.rdbCategExpFix.Text = "Fixed Expenses"
        Me.rdbCategExpFix.UseVisualStyleBackColor = True
        '
        'rdbCategInc
        '
        Me.rdbCategInc.AutoSize = True
        Me.rdbCategInc.Checked = True
        Me.rdbCategInc.Location = New System.Drawing.Point(15, 24)
        Me.rdbCategInc.Name = "rdbCategInc"
        Me.rdbCategInc.Size = New System.Drawing.Size(60, 17)
        Me.rdbCategInc.TabIndex = 0
        Me.rdbCategInc.TabStop = True
        Me.rdbCategInc.Text = "Income"
        Me.rdbCategInc.UseVisualStyleBackColor = True
        '
        'tabCurrency
        '
        Me.tabCurrency.Controls.Add(Me.pnlCurInfoExchRate)
        Me.tabCurrency.Controls.Add(Me.lblCurFixExchRateCurr)
        Me.tabCurrency.Controls.Add(Me.txtCurFixExchRate)
        Me.tabCurrency.Controls.Add(Me.lblCurFixExchRate)
        Me.tabCurrency.Controls.Add(Me.lblCurrExchRate)
        Me.tabCurrency.Controls.Add(Me.rdbCurrUseFixExchRate)
        Me.tabCurrency.Controls.Add(Me.rdbCurrUseCurrExchRate)
        Me.tabCurrency.Controls.Add(Me.cmbCurrCurrency)
        Me.tabCurrency.Controls.Add(Me.lblCurrCurrency)
        Me.tabCurrency.Location = New System.Drawing.Point(4, 36)
        Me.tabCurrency.Name = "tabCurrency"
        Me.tabCurrency.Size = New System.Drawing.Size(657, 305)
        Me.tabCurrency.TabIndex = 2
        Me.tabCurrency.Text = "Currency"
        Me.tabCurrency.UseVisualStyleBackColor = True
        '
        'pnlCurInfoExchRate
        '
        Me.pnlCurInfoExchRate.BackgroundImage = My.Resources.Resources.exclamation
        Me.pnlCurInfoExchRate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlCurInfoExchRate.Location = New System.Drawing.Point(364, 31)
        Me.pnlCurInfoExchRate.Name = "pnlCurInfoExchRate"
        Me.pnlCurInfoExchRate.Size = New System.Drawing.Size(50, 50)
        Me.pnlCurInfoExchRate.TabIndex = 7
        '
        'lblCurFixExchRateCurr
        '
        Me.lblCurFixExchRateCurr.Location = New System.Drawing.Point(244, 189)
        Me.lblCurFixExchRateCurr.Name = "lblCurFixExchRateCurr"
        Me.lblCurFixExchRateCurr.Size = New System.Drawing.Size(53, 20)
        Me.lblCurFixExchRateCurr.TabIndex = 6
        Me.lblCurFixExchRateCurr.Text = "CAD"
        Me.lblCurFixExchRateCurr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCurFixExchRate
        '
        Me.txtCurFixExchRate.Location = New System.Drawing.Point(174, 189)
        Me.txtCurFixExchRate.Name = "txtCurFixExchRate"
        Me.txtCurFixExchRate.Size = New System.Drawing.Size(64, 20)
        Me.txtCurFixExchRate.TabIndex = 5
        Me.txtCurFixExchRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCurFixExchRate
        '
        Me.lblCurFixExchRate.Location = New System.Drawing.Point(115, 188)
        Me.lblCurFixExchRate.Name = "lblCurFixExchRate"
        Me.lblCurFixExchRate.Size = New System.Drawing.Size(53, 20)
        Me.lblCurFixExchRate.TabIndex = 4
        Me.lblCurFixExchRate.Text = "1 CAD ="
        Me.lblCurFixExchRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCurrExchRate
        '
        Me.lblCurrExchRate.Location = New System.Drawing.Point(115, 88)
        Me.lblCurrExchRate.Name = "lblCurrExchRate"
        Me.lblCurrExchRate.Size = New System.Drawing.Size(355, 20)
        Me.lblCurrExchRate.TabIndex = 3
        Me.lblCurrExchRate.Text = "1 CAD ="
        Me.lblCurrExchRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rdbCurrUseFixExchRate
        '
        Me.rdbCurrUseFixExchRate.AutoSize = True
        Me.rdbCurrUseFixExchRate.Location = New System.Drawing.Point(78, 164)
        Me.rdbCurrUseFixExchRate.Name = "rdbCurrUseFixExchRate"
        Me.rdbCurrUseFixExchRate.Size = New System.Drawing.Size(149, 17)
        Me.rdbCurrUseFixExchRate.TabIndex = 2
        Me.rdbCurrUseFixExchRate.TabStop = True
        Me.rdbCurrUseFixExchRate.Text = "Use fixed exchange rate..."
        Me.rdbCurrUseFixExchRate.UseVisualStyleBackColor = True
        '
        'rdbCurrUseCurrExchRate
        '
        Me.rdbCurrUseCurrExchRate.AutoSize = True
        Me.rdbCurrUseCurrExchRate.Location = New System.Drawing.Point(78, 64)
        Me.rdbCurrUseCurrExchRate.Name = "rdbCurrUseCurrExchRate"
        Me.rdbCurrUseCurrExchRate.Size = New System.Drawing.Size(160, 17)
        Me.rdbCurrUseCurrExchRate.TabIndex = 2
        Me.rdbCurrUseCurrExchRate.TabStop = True
        Me.rdbCurrUseCurrExchRate.Text = "Use current exchange rate..."
        Me.rdbCurrUseCurrExchRate.UseVisualStyleBackColor = True
        '
        'cmbCurrCurrency
        '
        Me.cmbCurrCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCurrCurrency.FormattingEnabled = True
        Me.cmbCurrCurrency.Location = New System.Drawing.Point(78, 12)
        Me.cmbCurrCurrency.Name = "cmbCurrCurrency"
        Me.cmbCurrCurrency.Size = New System.Drawing.Size(90, 21)
        Me.cmbCurrCurrency.TabIndex = 1
        '
        'lblCurrCurrency
        '
        Me.lblCurrCurrency.AutoSize = True
        Me.lblCurrCurrency.Location = New System.Drawing.Point(6, 15)
        Me.lblCurrCurrency.Name = "lblCurrCurrency"
        Me.lblCurrCurrency.Size = New System.Drawing.Size(49, 13)
        Me.lblCurrCurrency.TabIndex = 0
        Me.lblCurrCurrency.Text = "Currency"
        '
        'tabRewPoints
        '
        Me.tabRewPoints.Controls.Add(Me.lblRewDate)
        Me.tabRewPoints.Controls.Add(Me.lblRewRemarksValue)
        Me.tabRewPoints.Controls.Add(Me.lblRewRemarks)
        Me.tabRewPoints.Controls.Add(Me.lblRewURL)
        Me.tabRewPoints.Controls.Add(Me.lblRewLink)
        Me.tabRewPoints.Controls.Add(Me.btnRewNew)
        Me.tabRewPoints.Controls.Add(Me.btnRewEdit)
        Me.tabRewPoints.Controls.Add(Me.btnRewDel)
        Me.tabRewPoints.Controls.Add(Me.lstRewAccounts)
        Me.tabRewPoints.Controls.Add(Me.chkRewShowRewPointAcc)
        Me.tabRewPoints.Location = New System.Drawing.Point(4, 36)
        Me.tabRewPoints.Name = "tabRewPoints"
        Me.tabRewPoints.Size = New System.Drawing.Size(657, 305)
        Me.tabRewPoints.TabIndex = 3
        Me.tabRewPoints.Text = "Reward Points"
        Me.tabRewPoints.UseVisualStyleBackColor = True
        '
        'lblRewDate
        '
        Me.lblRewDate.Location = New System.Drawing.Point(275, 237)
        Me.lblRewDate.Name = "lblRewDate"
        Me.lblRewDate.Size = New System.Drawing.Size(329, 26)
        Me.lblRewDate.TabIndex = 9
        Me.lblRewDate.Text = "last modified..."
        Me.lblRewDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRewRemarksValue
        '
        Me.lblRewRemarksValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRewRemarksValue.Location = New System.Drawing.Point(275, 149)
        Me.lblRewRemarksValue.Name = "lblRewRemarksValue"
        Me.lblRewRemarksValue.Size = New System.Drawing.Size(329, 78)
        Me.lblRewRemarksValue.TabIndex = 8
        '
        'lblRewRemarks
        '
        Me.lblRewRemarks.AutoSize = True
        Me.lblRewRemarks.Location = New System.Drawing.Point(272, 122)
        Me.lblRewRemarks.Name = "lblRewRemarks"
        Me.lblRewRemarks.Size = New System.Drawing.Size(49, 13)
        Me.lblRewRemarks.TabIndex = 7
        Me.lblRewRemarks.Text = "Remarks"
        '
        'lblRewURL
        '
        Me.lblRewURL.AutoSize = True
        Me.lblRewURL.Location = New System.Drawing.Point(272, 54)
        Me.lblRewURL.Name = "lblRewURL"
        Me.lblRewURL.Size = New System.Drawing.Size(29, 13)
        Me.lblRewURL.TabIndex = 6
        Me.lblRewURL.Text = "URL"
        '
        'lblRewLink
        '
        Me.lblRewLink.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRewLink.Location = New System.Drawing.Point(326, 50)
        Me.lblRewLink.Name = "lblRewLink"
        Me.lblRewLink.Size = New System.Drawing.Size(278, 56)
        Me.lblRewLink.TabIndex = 5
        '
        'btnRewNew
        '
        Me.btnRewNew.Location = New System.Drawing.Point(188, 233)
        Me.btnRewNew.Name = "btnRewNew"
        Me.btnRewNew.Size = New System.Drawing.Size(53, 35)
        Me.btnRewNew.TabIndex = 4
        Me.btnRewNew.Text = "New..."
        Me.btnRewNew.UseVisualStyleBackColor = True
        '
        'btnRewEdit
        '
        Me.btnRewEdit.BackgroundImage = My.Resources.Resources.edit
        Me.btnRewEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRewEdit.Location = New System.Drawing.Point(71, 233)
        Me.btnRewEdit.Name = "btnRewEdit"
        Me.btnRewEdit.Size = New System.Drawing.Size(35, 35)
        Me.btnRewEdit.TabIndex = 2
        Me.btnRewEdit.UseVisualStyleBackColor = True
        '
        'btnRewDel
        '
        Me.btnRewDel.BackgroundImage = My.Resources.Resources.delete
        Me.btnRewDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRewDel.Location = New System.Drawing.Point(112, 233)
        Me.btnRewDel.Name = "btnRewDel"
        Me.btnRewDel.Size = New System.Drawing.Size(35, 35)
        Me.btnRewDel.TabIndex = 3
        Me.btnRewDel.UseVisualStyleBackColor = True
        '
        'lstRewAccounts
        '
        Me.lstRewAccounts.FormattingEnabled = True
        Me.lstRewAccounts.Location = New System.Drawing.Point(71, 54)
        Me.lstRewAccounts.Name = "lstRewAccounts"
        Me.lstRewAccounts.Size = New System.Drawing.Size(170, 173)
        Me.lstRewAccounts.TabIndex = 1
        '
        'chkRewShowRewPointAcc
        '
        Me.chkRewShowRewPointAcc.AutoSize = True
        Me.chkRewShowRewPointAcc.Location = New System.Drawing.Point(15, 15)
        Me.chkRewShowRewPointAcc.Name = "chkRewShowRewPointAcc"
        Me.chkRewShowRewPointAcc.Size = New System.Drawing.Size(170, 17)
        Me.chkRewShowRewPointAcc.TabIndex = 0
        Me.chkRewShowRewPointAcc.Text = "Show reward point accounts..."
        Me.chkRewShowRewPointAcc.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(563, 363)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 30)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(447, 363)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 30)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ttpHelpCurr
        '
        Me.ttpHelpCurr.AutoPopDelay = 15000
        Me.ttpHelpCurr.InitialDelay = 500
        Me.ttpHelpCurr.ReshowDelay = 100
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(689, 404)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmOptions"
        Me.Text = "Options..."
        Me.tabOptions.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.grpGenAutomaticCarryOver.ResumeLayout(False)
        Me.grpGenAutomaticCarryOver.PerformLayout()
        Me.tabCategories.ResumeLayout(False)
        Me.tabCategories.PerformLayout()
        Me.tabCurrency.ResumeLayout(False)
        Me.tabCurrency.PerformLayout()
        Me.tabRewPoints.ResumeLayout(False)
        Me.tabRewPoints.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabOptions As TabControl
    Friend WithEvents tabCategories As TabPage
    Friend WithEvents tabGeneral As TabPage
    Friend WithEvents tabCurrency As TabPage
    Friend WithEvents tabRewPoints As TabPage
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents cmbGenLanguage As ComboBox
    Friend WithEvents lblGenLanguage As Label
    Friend WithEvents chkGenRemarks As CheckBox
    Friend WithEvents cmbCurrCurrency As ComboBox
    Friend WithEvents lblCurrCurrency As Label
    Friend WithEvents rdbCurrUseFixExchRate As RadioButton
    Friend WithEvents rdbCurrUseCurrExchRate As RadioButton
    Friend WithEvents lblCurrExchRate As Label
    Friend WithEvents lblCurFixExchRateCurr As Label
    Friend WithEvents txtCurFixExchRate As TextBox
    Friend WithEvents lblCurFixExchRate As Label
    Friend WithEvents pnlCurInfoExchRate As Panel
    Friend WithEvents ttpHelpCurr As ToolTip
    Friend WithEvents chkGenSaveColWidth As CheckBox
    Friend WithEvents grpGenAutomaticCarryOver As GroupBox
    Friend WithEvents chkGenPassWord As CheckBox
    Friend WithEvents btnGenColWidthReset As Button
    Friend WithEvents txtGenPassWordConf As TextBox
    Friend WithEvents txtGenPassWord As TextBox
    Friend WithEvents lblGenPassWordConf As Label
    Friend WithEvents chkGenShowCharPassWord As CheckBox
    Friend WithEvents chkRewShowRewPointAcc As CheckBox
    Friend WithEvents chkGenSaveDefaultValues As CheckBox
    Friend WithEvents rdbCategExpVar As RadioButton
    Friend WithEvents rdbCategExpFix As RadioButton
    Friend WithEvents rdbCategInc As RadioButton
    Friend WithEvents lstSubCateg As ListBox
    Friend WithEvents lblCategSubCateg As Label
    Friend WithEvents lblCategCategories As Label
    Friend WithEvents lstCateg As ListBox
    Friend WithEvents btnSubCategNew As Button
    Friend WithEvents btnSubCategDel As Button
    Friend WithEvents btnCategNew As Button
    Friend WithEvents btnSubCategEdit As Button
    Friend WithEvents btnCategDel As Button
    Friend WithEvents btnCategEdit As Button
    Friend WithEvents pnlCategConnect As Panel
    Friend WithEvents btnCategSort As Button
    Friend WithEvents btnCategUp As Button
    Friend WithEvents btnCategDown As Button
    Friend WithEvents btnRewNew As Button
    Friend WithEvents btnRewEdit As Button
    Friend WithEvents btnRewDel As Button
    Friend WithEvents lstRewAccounts As ListBox
    Friend WithEvents lblRewRemarksValue As Label
    Friend WithEvents lblRewRemarks As Label
    Friend WithEvents lblRewURL As Label
    Friend WithEvents lblRewLink As LinkLabel
    Friend WithEvents lblRewDate As Label
    Friend WithEvents chkGenCarryOverExpFix As CheckBox
    Friend WithEvents chkGenCarryOverInc As CheckBox
    Friend WithEvents btnGenManageCarryOver As Button
End Class
