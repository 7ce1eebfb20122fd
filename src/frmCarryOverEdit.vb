''' <summary>
''' Dialog for editing a carried-over item's amount and its recurrence interval. The caller fills
''' the properties before the form loads, the load handler pushes them into the controls, and OK
''' validates the amount and writes amount, today's date and interval back into the same properties
''' before closing. An interval is stored as a count, an underscore and a unit letter (d, w, m or
''' y), such as "2_w". Six fixed choices in cmbInterval map to indices 0–5, and index 6 is the
''' user-defined choice that shows nudInterval and cmbEvery.
''' </summary>
Public Class frmCarryOverEdit

    Private _ItemName As String
    Private _ItemAmount As Double

    Private _ItemCurr As String
    Private _ItemDate As Date
    Private _ItemInterval As String

    Private _ItemAmountEnabled As Boolean

    Public Property ItemAmount As Double
        Get
            Return _ItemAmount
        End Get
        Set(value As Double)
            _ItemAmount = value
        End Set
    End Property

    Public Property ItemDate As Date
        Get
            Return _ItemDate
        End Get
        Set(value As Date)
            _ItemDate = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the interval in "count_unit" form, such as "3_m". The load handler reads it to
    ''' preselect the controls, and btnOK_Click rebuilds it from them.
    ''' </summary>
    Public Property ItemInterval As String
        Get
            Return _ItemInterval
        End Get
        Set(value As String)
            _ItemInterval = value
        End Set
    End Property

    Public Property ItemName As String
        Get
            Return _ItemName
        End Get
        Set(value As String)
            _ItemName = value
        End Set
    End Property

    Public Property ItemCurr As String
        Get
            Return _ItemCurr
        End Get
        Set(value As String)
            _ItemCurr = value
        End Set
    End Property

    ''' <summary>
    ''' Read only at load, where it decides whether txtAmount can be edited at all.
    ''' </summary>
    Public Property ItemAmountEnabled As Boolean
        Get
            Return _ItemAmountEnabled
        End Get
        Set(value As Boolean)
            _ItemAmountEnabled = value
        End Set
    End Property

    Private Sub frmCarryOverEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim n As Integer = 0
        Dim strTemp() As String = Nothing

        ' The combo boxes are filled here, so this call must come before any SelectedIndex
        ' assignment below. On empty lists, setting index 0 would throw.
        SetLanguageCarryOverEdit()

        ' Appends the item name to the title just set by SetLanguageCarryOverEdit.
        Me.Text = Me.Text & ItemName

        txtAmount.Text = Format(ItemAmount, "0.00")
        txtAmount.Enabled = ItemAmountEnabled
        lblAmountCurr.Text = ItemCurr

        ' Gives cmbEvery a unit even when a preset interval is chosen, so switching to the
        ' user-defined choice later starts from Days.
        Me.cmbEvery.SelectedIndex = 0
        ' Clearing the selection lets the -1 test below detect that no preset matched, and makes a
        ' later assignment of 6 raise SelectedIndexChanged.
        Me.cmbInterval.SelectedIndex = -1

        For n = 0 To cmbInterval.Items.Count - 1
            ' Matches on display text: an interval is preselected only if
            ' TranslateIntervalCarryOver returns exactly one of the strings that
            ' SetLanguageCarryOverEdit added.
            If cmbInterval.Items(n) = TranslateIntervalCarryOver(ItemInterval) Then
                cmbInterval.SelectedIndex = n
                Exit For
            End If
        Next n

        ' When no preset matched, the stored interval is split into its parts. For "10_d" this
        ' gives "10" and "d", so nudInterval becomes 10, cmbEvery becomes Days and cmbInterval
        ' becomes the user-defined entry.
        If cmbInterval.SelectedIndex = -1 Then
            strTemp = Split(ItemInterval, "_")
            nudInterval.Value = CType(strTemp(0), Decimal)
            Select Case strTemp(1)
                Case "d"
                    cmbEvery.SelectedIndex = 0
                Case "w"
                    cmbEvery.SelectedIndex = 1
                Case "m"
                    cmbEvery.SelectedIndex = 2
                Case "y"
                    cmbEvery.SelectedIndex = 3
            End Select
            ' Selecting index 6 raises cmbInterval_SelectedIndexChanged, which makes the custom
            ' count and unit controls visible.
            cmbInterval.SelectedIndex = 6
        End If
    End Sub

    Private Sub cmbInterval_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbInterval.SelectedIndexChanged
        ' Index 6 is the last entry, "User defined", in every language block of
        ' SetLanguageCarryOverEdit.
        If cmbInterval.SelectedIndex = 6 Then
            nudInterval.Visible = True
            cmbEvery.Visible = True
            lblEvery.Visible = True
        Else
            nudInterval.Visible = False
            cmbEvery.Visible = False
            lblEvery.Visible = False
        End If
    End Sub

    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged
        ' The caret position is saved first because replacing Text resets it. Both the text and
        ' the position are written back from the variables passed to the check.
        Dim intCursorPosition As Integer = txtAmount.SelectionStart
        Dim strTemp As String = txtAmount.Text
        mdlCheckFunctions.Kontr_TextBox_Zahl(strTemp, intCursorPosition)
        txtAmount.Text = strTemp
        txtAmount.SelectionStart = intCursorPosition
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' The empty test must come first, because converting an empty string to a number throws.
        If txtAmount.Text <> "" Then
            If CType(txtAmount.Text, Single) <> 0 Then
                ItemAmount = CType(txtAmount.Text, Double)
                ' Every accepted edit restamps the item with today's date.
                ItemDate = Date.Today
                ' These indices follow the insertion order in SetLanguageCarryOverEdit: weekly,
                ' bi-weekly, monthly, quarterly, semi-annually, annually.
                Select Case cmbInterval.SelectedIndex
                    Case 0
                        ItemInterval = "1_w"
                    Case 1
                        ItemInterval = "2_w"
                    Case 2
                        ItemInterval = "1_m"
                    Case 3
                        ItemInterval = "3_m"
                    Case 4
                        ItemInterval = "6_m"
                    Case 5
                        ItemInterval = "1_y"
                    Case 6
                        Select Case cmbEvery.SelectedIndex
                            Case 0
                                ' The count and the unit letter are joined. For example, 3 with
                                ' Months (index 2) gives "3_m".
                                ItemInterval = nudInterval.Value & "_d"
                            Case 1
                                ItemInterval = nudInterval.Value & "_w"
                            Case 2
                                ItemInterval = nudInterval.Value & "_m"
                            Case 3
                                ItemInterval = nudInterval.Value & "_y"
                        End Select
                End Select
                ' Close is reached only after a nonzero amount has been stored. On either
                ' validation failure the form stays open and focus returns to txtAmount.
                Me.Close()
            Else
                ' Any language without its own case falls back to the German message.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Bitte geben Sie einen Betrag grӧßer Null ein!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("Please enter an amount greater than zero!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "Espanol"
                        MsgBox("Favor introducir una cantidad mayor a cero!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Bitte geben Sie einen Betrag grӧßer Null ein!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
                txtAmount.Focus()
            End If
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Bitte geben Sie einen Betrag ein!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English"
                    MsgBox("Please enter an amount!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "Espanol"
                    MsgBox("Favor introducir una cantidad!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else
                    MsgBox("Bitte geben Sie einen Betrag ein!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select
            txtAmount.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Fills captions and combo items for the current language. The insertion order of both lists
    ''' is fixed, because the load handler and btnOK_Click read them by index, and cmbEvery's Days,
    ''' Weeks, Months and Years order matches the d, w, m and y letters. Languages other than
    ''' "Deutsch", including "Espanol", get the English texts.
    ''' </summary>
    Private Sub SetLanguageCarryOverEdit()
        Select Case MainOptions.Language
            Case "Deutsch"
                Me.Text = "Zeitrahmen ändern..."
                lblInterval.Text = "Intervall"
                lblEvery.Text = "alle"
                cmbInterval.Items.Add("Wӧchentlich")
                cmbInterval.Items.Add("Zwei-wӧchentlich")
                cmbInterval.Items.Add("Monatlich")
                cmbInterval.Items.Add("Vierteljӓhrlich")
                cmbInterval.Items.Add("Halbjӓhrlich")
                cmbInterval.Items.Add("Jӓhrlich")
                cmbInterval.Items.Add("Benutzerdefiniert")
                cmbEvery.Items.Add("Tage")
                cmbEvery.Items.Add("Wochen")
                cmbEvery.Items.Add("Monate")
                cmbEvery.Items.Add("Jahre")
            Case "English"
                Me.Text = "Edit time frame..."
                lblInterval.Text = "Interval"
                lblEvery.Text = "every"
                cmbInterval.Items.Add("Weekly")
                cmbInterval.Items.Add("Bi-weekly")
                cmbInterval.Items.Add("Monthly")
                cmbInterval.Items.Add("Quarterly")
                cmbInterval.Items.Add("Semi-annually")
                cmbInterval.Items.Add("Annually")
                cmbInterval.Items.Add("User defined")
                cmbEvery.Items.Add("Days")
                cmbEvery.Items.Add("Weeks")
                cmbEvery.Items.Add("Months")
                cmbEvery.Items.Add("Years")
            Case Else
                Me.Text = "Edit time frame..."
                lblInterval.Text = "Interval"
                lblEvery.Text = "every"
                cmbInterval.Items.Add("Weekly")
                cmbInterval.Items.Add("Bi-weekly")
                cmbInterval.Items.Add("Monthly")
                cmbInterval.Items.Add("Quarterly")
                cmbInterval.Items.Add("Semi-annually")
                cmbInterval.Items.Add("Annually")
                cmbInterval.Items.Add("User defined")
                cmbEvery.Items.Add("Days")
                cmbEvery.Items.Add("Weeks")
                cmbEvery.Items.Add("Months")
                cmbEvery.Items.Add("Years")
        End Select
    End Sub

End Class
