' Runs a dialog that edits one booked item: its category, sub-category, remarks, date, amount and
' currency. The caller puts the values in through the public properties before the form loads. The
' Load handler copies them into the controls. Empty text fields show a gray placeholder in the
' chosen language. The TextChanged, LostFocus and OK handlers all recognise the same placeholder
' variants, so a placeholder is never saved as real text. btnOK_Click writes the edited values
' back into the same properties and closes only when the amount is non-empty and non-zero.
Imports System.Windows.Forms

Public Class frmEditItem

    ''' <summary>
    ''' Picks the category array used for both combo lists: "Income" uses CategInc, "ExpFix" uses
    ''' CategExpFix and "ExpVar" uses CategExpVar; any other value leaves both lists empty.
    ''' </summary>
    Private _TableName As String            ' Names the category set
    ''' <summary>
    ''' An empty string here means no category, so Load shows the placeholder and OK writes back an
    ''' empty string when the placeholder is still present.
    ''' </summary>
    Private _ItemCategory As String         ' Name of category
    Private _ItemSubCategory As String      ' Name of sub-category
    Private _ItemRemarks As String          ' Remarks
    ''' <summary>
    ''' Copied into dtpDate on load and overwritten from dtpDate whenever OK is pressed, even if the
    ''' dialog then stays open because of the amount check.
    ''' </summary>
    Private _ItemDate As Date               ' Date of payment or receipt
    ''' <summary>
    ''' OK writes this back only when the entered amount parses to a non-zero value; otherwise it is
    ''' used to restore the amount text box.
    ''' </summary>
    Private _ItemAmount As Double           ' Amount
    ''' <summary>
    ''' Only displayed in lblCurr; nothing in this form edits it.
    ''' </summary>
    Private _ItemCurrency As String         ' Currency

    ' Properties
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal Value As String)
            _TableName = Value
        End Set
    End Property

    Public Property ItemCategory() As String        ' Name of category
        Get
            Return _ItemCategory
        End Get
        Set(ByVal Value As String)
            _ItemCategory = Value
        End Set
    End Property

    Public Property ItemSubCategory() As String     ' Name of sub-category
        Get
            Return _ItemSubCategory
        End Get
        Set(ByVal Value As String)
            _ItemSubCategory = Value
        End Set
    End Property

    Public Property ItemRemarks() As String         ' Remarks
        Get
            Return _ItemRemarks
        End Get
        Set(ByVal Value As String)
            _ItemRemarks = Value
        End Set
    End Property

    Public Property ItemDate() As Date              ' Date of payment or receipt
        Get
            Return _ItemDate
        End Get
        Set(ByVal Value As Date)
            _ItemDate = Value
        End Set
    End Property

    Public Property ItemAmount() As Double          ' Amount
        Get
            Return _ItemAmount
        End Get
        Set(ByVal Value As Double)
            _ItemAmount = Value
        End Set
    End Property

    Public Property ItemCurrency() As String        ' Currency
        Get
            Return _ItemCurrency
        End Get
        Set(ByVal Value As String)
            _ItemCurrency = Value
        End Set
    End Property

    ' Form load
    Private Sub frmEditItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sets the window title first; the placeholders below use the same MainOptions.Language
        ' value.
        SetLanguageEditItem()                                                   ' Set language

        ' Category
        If TableName = "Income" Then
            ' Fills the category list, then asks for sub-categories; right after the category list
            ' is cleared and refilled no entry is selected, so the sub-category list stays empty
            ' until a category gets selected.
            Call Set_Categ_EditItem(CategInc)

            ' Sub-category
            Call Set_SubCateg_EditItem(CategInc)

        ElseIf TableName = "ExpFix" Then
            Call Set_Categ_EditItem(CategExpFix)

            ' Sub-category
            Call Set_SubCateg_EditItem(CategExpFix)

        ElseIf TableName = "ExpVar" Then
            Call Set_Categ_EditItem(CategExpVar)

            ' Sub-category
            Call Set_SubCateg_EditItem(CategExpVar)

        End If


        ' Check and set the category
        If ItemCategory <> "" Then
            ' An empty stored value shows the placeholder instead, and the TextChanged handler
            ' colors that placeholder gray.
            cmbCateg.Text = ItemCategory
        Else
            ' Any language other than "Deutsch" falls back to the English placeholder, here and in
            ' every later Select Case on MainOptions.Language.
            Select Case MainOptions.Language
                Case Is = "Deutsch"
                    cmbCateg.Text = "Kategorie..."
                Case Is = "English"
                    cmbCateg.Text = "Category..."
                Case Else
                    cmbCateg.Text = "Category..."
            End Select
        End If

        ' Check and set the sub-category
        If ItemSubCategory <> "" Then
            ' Set after the category text, so this value is the last one written to cmbSubCateg
            ' during load.
            cmbSubCateg.Text = ItemSubCategory
        Else
            Select Case MainOptions.Language
                Case Is = "Deutsch"
                    cmbSubCateg.Text = "Unterkategorie..."
                Case Is = "English"
                    cmbSubCateg.Text = "Sub category..."
                Case Else
                    cmbSubCateg.Text = "Sub category..."
            End Select
        End If

        ' Remarks
        If ItemRemarks <> "" Then
            txtRemarks.Text = ItemRemarks
        Else
            Select Case MainOptions.Language
                Case Is = "Deutsch"
                    txtRemarks.Text = "Bemerkungen..."
                Case Is = "English"
                    txtRemarks.Text = "Remarks..."
                Case Else
                    txtRemarks.Text = "Remarks..."
            End Select
        End If

        ' Date
        dtpDate.Value = ItemDate

        ' Check and set the visibility of the Remarks-TextBox
        If MainOptions.Remarks = True Then                  ' If is designated to ON
            ' The remarks box is shown when the option is on, or when the item already has remarks
            ' so existing text is never hidden; it is hidden only when the option is off and the
            ' remarks are empty.
            txtRemarks.Visible = True
        Else
            If ItemRemarks <> "" Then
                txtRemarks.Visible = True                   ' If is designated to OFF, but it has inhaltes
            Else
                txtRemarks.Visible = False                  ' If is designated to OFF and without inhaltes
            End If
        End If

        ' Amount
        txtAmount.Text = Format(ItemAmount, "0.00")

        ' Currency
        lblCurr.Text = ItemCurrency

        ' The category combo gets focus, and Enter then moves through sub-category, date and
        ' amount before acting as OK.
        cmbCateg.Focus()                                        ' set the focus on main category set

    End Sub

    ' TEXT CHANGED - ComboBox Category "cmbCateg"
    Private Sub cmbCateg_TextChanged(sender As Object, e As EventArgs) Handles cmbCateg.TextChanged
        ' Filters the typed category text and then colors placeholder text gray and real text
        ' black.
        Dim ZPos As Integer
        Dim Inhalt As String
        ' Five slots, indexes 0 to 4, hold the characters that may not appear in the text:
        ' semicolon, less than, greater than, comma and tab.
        Dim erlaubt(4) As String

        ' Set filters
        erlaubt(0) = ";"                                                            ' semicolon
        erlaubt(1) = "<"                                                            ' lower than
        erlaubt(2) = ">"                                                            ' Greater than
        erlaubt(3) = ","                                                            ' comma
        erlaubt(4) = Chr(9)                                                         ' tabulator

        ' The cursor position is saved before filtering so it can be put back after the text is
        ' replaced.
        ZPos = cmbCateg.SelectionStart                                              ' Current position of the cursor
        Inhalt = cmbCateg.Text

        ' The helper receives the text, the cursor position and the forbidden characters; whatever
        ' Inhalt and ZPos hold after the call is written back to the control.
        Kontr_TextBox_PreventChar(Inhalt, ZPos, erlaubt)                            ' Check for unwanted characters
        ' Assigning Text raises TextChanged again; on that second pass the text is already
        ' filtered.
        cmbCateg.Text = Inhalt
        cmbCateg.SelectionStart = ZPos                                              ' Set cursor back to the old position

        ' Matches the placeholder and its partial forms: with "English", "Category..." and
        ' "category." turn gray and "Rent" turns black. Because of Contains, any text that
        ' includes "category..." also turns gray.
        If MainOptions.Language = "Deutsch" Then
            If cmbCateg.Text.ToLower = "kategorie" Or cmbCateg.Text.ToLower.Contains("kategorie...") Or cmbCateg.Text.ToLower = "kategorie." _
            Or cmbCateg.Text.ToLower = "kategorie.." Then
                cmbCateg.ForeColor = Color.Gray
            Else
                cmbCateg.ForeColor = Color.Black
            End If
        Else
            If cmbCateg.Text.ToLower = "category" Or cmbCateg.Text.ToLower.Contains("category...") Or cmbCateg.Text.ToLower = "category." _
            Or cmbCateg.Text.ToLower = "category.." Then
                cmbCateg.ForeColor = Color.Gray
            Else
                cmbCateg.ForeColor = Color.Black
            End If
        End If

    End Sub

    ' LOST FOCUS - ComboBox Category "cmbCateg"
    Private Sub cmbCateg_LostFocus(sender As Object, e As EventArgs) Handles cmbCateg.LostFocus
        ' Blank or whitespace-only text gets the full placeholder back when focus leaves.
        If cmbCateg.Text.Trim = "" Then
            If MainOptions.Language = "Deutsch" Then
                cmbCateg.Text = "Kategorie..."
            Else
                cmbCateg.Text = "Category..."
            End If
        Else
            ' Partial placeholders in either language, such as "kategorie." or "Category..", are
            ' replaced by the full placeholder of the current language, so in English mode
            ' "kategorie" becomes "Category...".
            If cmbCateg.Text.ToLower = "kategorie" Or cmbCateg.Text.ToLower = "category" Or cmbCateg.Text.ToLower = "kategorie." Or cmbCateg.Text.ToLower = "category." _
                Or cmbCateg.Text.ToLower = "kategorie.." Or cmbCateg.Text.ToLower = "category.." Or cmbCateg.Text.ToLower.Contains("kategorie...") Or cmbCateg.Text.ToLower.Contains("category...") Then
                If MainOptions.Language = "Deutsch" Then
                    cmbCateg.Text = "Kategorie..."
                Else
                    cmbCateg.Text = "Category..."
                End If
            End If
        End If
    End Sub

    ' KEY PRESS - ComboBox Category "cmbCateg"
    Private Sub cmbCateg_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbCateg.KeyPress
        ' Enter moves focus to the sub-category combo and does not confirm the dialog.
        If e.KeyChar = Chr(Keys.Enter) Then
            cmbSubCateg.Focus()     ' Set focus into Sub-category after leaving this category with enter
        End If
    End Sub

    ' SELECTED INDEX CHANGED - ComboBox Category "cmbCateg"
    Private Sub cmbCateg_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCateg.SelectedIndexChanged

        ' load sub-category
        If TableName = "Income" Then
            ' Rebuilds the sub-category list for the newly selected category from the same array
            ' that filled cmbCateg, so list index and array index refer to the same category.
            Call Set_SubCateg_EditItem(CategInc)
        ElseIf TableName = "ExpFix" Then
            Call Set_SubCateg_EditItem(CategExpFix)
        ElseIf TableName = "ExpVar" Then
            Call Set_SubCateg_EditItem(CategExpVar)
        End If

    End Sub

    ' TEXT CHANGED - ComboBox Sub-category "cmbSubCateg"
    Private Sub cmbSubCateg_TextChanged(sender As Object, e As EventArgs) Handles cmbSubCateg.TextChanged
        ' Filters and colors the sub-category text in the same way as cmbCateg_TextChanged.
        Dim ZPos As Integer
        Dim Inhalt As String
        Dim erlaubt(4) As String

        ' Set filters
        erlaubt(0) = ";"                                                            ' semicolon
        erlaubt(1) = "<"                                                            ' Lower than
        erlaubt(2) = ">"                                                            ' Greater than
        erlaubt(3) = ","                                                            ' comma
        erlaubt(4) = Chr(9)                                                         ' tabulator

        ' The cursor is saved before the text is rewritten so typing can continue at the same
        ' place.
        ZPos = cmbSubCateg.SelectionStart                                           ' Current position of the cursor
        Inhalt = cmbSubCateg.Text

        Kontr_TextBox_PreventChar(Inhalt, ZPos, erlaubt)                            ' Check for unwanted characters
        cmbSubCateg.Text = Inhalt
        cmbSubCateg.SelectionStart = ZPos                                           ' Set cursor back to the old position

        If MainOptions.Language = "Deutsch" Then
            If cmbSubCateg.Text.ToLower = "unterkategorie" Or cmbSubCateg.Text.ToLower.Contains("unterkategorie...") Or cmbSubCateg.Text.ToLower = "unterkategorie." _
            Or cmbSubCateg.Text.ToLower = "unterkategorie.." Then
                cmbSubCateg.ForeColor = Color.Gray
            Else
                cmbSubCateg.ForeColor = Color.Black
            End If
        Else
            ' English mode accepts three spellings as placeholder text, "sub-category", "sub
            ' category" and "subcategory", each with zero to three trailing dots.
            If cmbSubCateg.Text.ToLower = "sub-category" Or cmbSubCateg.Text.ToLower.Contains("sub-category...") Or cmbSubCateg.Text.ToLower = "sub-category." _
            Or cmbSubCateg.Text.ToLower = "sub-category.." Or cmbSubCateg.Text.ToLower = "sub category" Or cmbSubCateg.Text.ToLower.Contains("sub category...") _
        Or cmbSubCateg.Text.ToLower = "sub category." Or cmbSubCateg.Text.ToLower = "sub category.." Or cmbSubCateg.Text.ToLower = "subcategory" _
        Or cmbSubCateg.Text.ToLower.Contains("subcategory...") Or cmbSubCateg.Text.ToLower = "subcategory." Or cmbSubCateg.Text.ToLower = "subcategory.." Then
                cmbSubCateg.ForeColor = Color.Gray
            Else
                cmbSubCateg.ForeColor = Color.Black
            End If
        End If

    End Sub

    ' LOST FOCUS - ComboBox Sub-category "cmbSubCateg"
    Private Sub cmbSubCateg_LostFocus(sender As Object, e As EventArgs) Handles cmbSubCateg.LostFocus
        ' Restores the placeholder when the sub-category is left blank.
        If cmbSubCateg.Text.Trim = "" Then
            If MainOptions.Language = "Deutsch" Then
                cmbSubCateg.Text = "Unterkategorie..."
            Else
                cmbSubCateg.Text = "Sub category..."
            End If
        Else
            ' Every placeholder spelling from both languages is normalized to the placeholder of
            ' the current language, for example "subcategory." becomes "Sub category..." in
            ' English mode.
            If cmbSubCateg.Text.ToLower = "unterkategorie" Or cmbSubCateg.Text.ToLower = "unterkategorie." Or cmbSubCateg.Text.ToLower = "unterkategorie.." Or cmbSubCateg.Text.ToLower.Contains("unterkategorie...") Or _
                cmbSubCateg.Text.ToLower = "sub-category" Or cmbSubCateg.Text.ToLower = "sub-category." Or cmbSubCateg.Text.ToLower = "sub-category.." Or cmbSubCateg.Text.ToLower.Contains("sub-category...") Or _
            cmbSubCateg.Text.ToLower = "sub category" Or cmbSubCateg.Text.ToLower = "sub category." Or cmbSubCateg.Text.ToLower = "sub category.." Or cmbSubCateg.Text.ToLower.Contains("sub category...") Or _
            cmbSubCateg.Text.ToLower = "subcategory" Or cmbSubCateg.Text.ToLower = "subcategory." Or cmbSubCateg.Text.ToLower = "subcategory.." Or cmbSubCateg.Text.ToLower.Contains("subcategory...") Then

                If MainOptions.Language = "Deutsch" Then
                    cmbSubCateg.Text = "Unterkategorie..."
                Else
                    cmbSubCateg.Text = "Sub category..."
                End If
            End If
        End If
    End Sub

    ' KEY PRESS - ComboBox Sub-category "cmbSubCateg"
    Private Sub cmbSubCateg_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbSubCateg.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            dtpDate.Focus()         ' Set focus into Date after leaving this sub-category with enter
        End If
    End Sub

    ' TEXT CHANGED - TextBox remarks "txtRemarks"
    Private Sub txtRemarks_TextChanged(sender As Object, e As EventArgs) Handles txtRemarks.TextChanged
        ' Applies the same character filter and gray placeholder coloring to the remarks text.
        Dim ZPos As Integer
        Dim Inhalt As String
        Dim erlaubt(4) As String

        ' Set filters
        erlaubt(0) = ";"                                                            ' semicolon
        erlaubt(1) = "<"                                                            ' Lower than
        erlaubt(2) = ">"                                                            ' Greater than
        erlaubt(3) = ","                                                            ' comma
        erlaubt(4) = Chr(9)                                                         ' tabulator

        ZPos = txtRemarks.SelectionStart                                            ' Current position of the cursor
        Inhalt = txtRemarks.Text

        ' Uses the same five forbidden characters as the combo boxes.
        Kontr_TextBox_PreventChar(Inhalt, ZPos, erlaubt)                            ' Check for unwanted characters
        txtRemarks.Text = Inhalt
        txtRemarks.SelectionStart = ZPos                                            ' Set cursor back to the old position

        If MainOptions.Language = "Deutsch" Then
            If txtRemarks.Text.ToLower = "bemerkungen" Or txtRemarks.Text.ToLower.Contains("bemerkungen...") Or txtRemarks.Text.ToLower = "bemerkungen." _
            Or txtRemarks.Text.ToLower = "bemerkungen.." Then
                txtRemarks.ForeColor = Color.Gray
            Else
                txtRemarks.ForeColor = Color.Black
            End If
        Else
            If txtRemarks.Text.ToLower = "remarks" Or txtRemarks.Text.ToLower.Contains("remarks...") Or txtRemarks.Text.ToLower = "remarks." _
            Or txtRemarks.Text.ToLower = "remarks.." Then
                txtRemarks.ForeColor = Color.Gray
            Else
                txtRemarks.ForeColor = Color.Black
            End If
        End If
    End Sub

    ' LOST FOCUS - TextBox remarks "txtRemarks"
    Private Sub txtRemarks_LostFocus(sender As Object, e As EventArgs) Handles txtRemarks.LostFocus
        ' Whitespace-only remarks count as empty and get the placeholder back.
        If txtRemarks.Text.Trim = "" Then
            If MainOptions.Language = "Deutsch" Then
                txtRemarks.Text = "Bemerkungen..."
            Else
                txtRemarks.Text = "Remarks..."
            End If
        Else
            ' The exact comparisons are made on trimmed text, so " remarks " counts as a
            ' placeholder, while the Contains checks test the untrimmed text.
            If txtRemarks.Text.Trim.ToLower = "bemerkungen" Or txtRemarks.Text.Trim.ToLower = "bemerkungen." Or txtRemarks.Text.Trim.ToLower = "bemerkungen.." _
                Or txtRemarks.Text.ToLower.Contains("bemerkungen...") _
            Or txtRemarks.Text.Trim.ToLower = "remarks" Or txtRemarks.Text.Trim.ToLower = "remarks." Or txtRemarks.Text.Trim.ToLower = "remarks.." _
                Or txtRemarks.Text.ToLower.Contains("remarks...") Then
                If MainOptions.Language = "Deutsch" Then
                    txtRemarks.Text = "Bemerkungen..."
                Else
                    txtRemarks.Text = "Remarks..."
                End If
            End If
        End If
    End Sub

    ' CLICK - Textbox remarks "txtRemarks"
    Private Sub txtRemarks_Click(sender As Object, e As EventArgs) Handles txtRemarks.Click
        ' Selecting all on click lets a placeholder or old remark be replaced by typing straight
        ' away.
        txtRemarks.SelectAll()
    End Sub

    ' KEY PRESS - Date "dtpDate"
    Private Sub dtpDate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDate.KeyPress
        ' Enter on the date moves focus to the amount.
        If e.KeyChar = Chr(Keys.Enter) Then
            txtAmount.Focus()       ' Set focus into amount after leaving date with enter
        End If
    End Sub

    ' TEXT CHANGED - TextBox amount "txtAmount"
    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged
        ' Filters the amount text while typing and keeps the cursor where it was.
        Dim ZPos As Integer
        Dim Inhalt As String

        ZPos = txtAmount.SelectionStart                         ' Current position of the cursor
        Inhalt = txtAmount.Text

        ' Uses the number filter instead of the character list used by the text fields.
        Kontr_TextBox_Zahl(Inhalt, ZPos)                        ' Check for unwanted characters
        txtAmount.Text = Inhalt
        txtAmount.SelectionStart = ZPos                         ' Set cursor back to the old position
    End Sub

    ' GOT-FOCUS - TextBox amount "txtAmount"
    Private Sub txtAmount_GotFocus(sender As Object, e As EventArgs) Handles txtAmount.GotFocus
        ' Selects the whole amount on focus, including when OK returns focus here after a zero or
        ' empty amount.
        txtAmount.SelectAll()
    End Sub

    ' CLICK - TextBox amount "txtAmount"
    Private Sub txtAmount_Click(sender As Object, e As EventArgs) Handles txtAmount.Click
        txtAmount.SelectAll()
    End Sub

    ' KEY PRESS - TextBox amount "txtAmount"
    Private Sub txtAmount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAmount.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ' Enter in the amount runs the same checks as clicking OK, so the dialog closes only
            ' if the amount is accepted.
            Call btnOK_Click(sender, e)     ' Process with enter in amount textbox like pressing OK
        End If
    End Sub

    ' Close dialog with OK
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' Any placeholder form in either language counts as no category and is stored as an empty
        ' string; all other text is stored as typed, whether or not it is in the list.
        If (cmbCateg.Text.ToLower = "kategorie") Or (cmbCateg.Text.ToLower = "category") Or (cmbCateg.Text.ToLower = "kategorie.") Or (cmbCateg.Text.ToLower = "category.") Or (cmbCateg.Text.ToLower = "kategorie..") Or (cmbCateg.Text.ToLower = "category..") _
        Or (cmbCateg.Text.ToLower.Contains("kategorie...")) Or (cmbCateg.Text.ToLower.Contains("category...")) Then
            ItemCategory = ""
        Else
            ItemCategory = cmbCateg.Text
        End If

        ' Sub-category placeholders in all three English spellings and in German are stored as an
        ' empty string.
        If (cmbSubCateg.Text.ToLower = "unterkategorie") Or (cmbSubCateg.Text.ToLower = "unterkategorie.") Or (cmbSubCateg.Text.ToLower = "unterkategorie..") Or (cmbSubCateg.Text.ToLower.Contains("unterkategorie...")) _
            Or (cmbSubCateg.Text.ToLower = "sub-category") Or (cmbSubCateg.Text.ToLower = "sub-category.") Or (cmbSubCateg.Text.ToLower = "sub-category..") Or (cmbSubCateg.Text.ToLower.Contains("sub-category...")) _
            Or (cmbSubCateg.Text.ToLower = "sub category") Or (cmbSubCateg.Text.ToLower = "sub category.") Or (cmbSubCateg.Text.ToLower = "sub category..") Or (cmbSubCateg.Text.ToLower.Contains("sub category...")) _
            Or (cmbSubCateg.Text.ToLower = "subcategory") Or (cmbSubCateg.Text.ToLower = "subcategory.") Or (cmbSubCateg.Text.ToLower = "subcategory..") Or (cmbSubCateg.Text.ToLower.Contains("subcategory...")) Then
            ItemSubCategory = ""
        Else
            ItemSubCategory = cmbSubCateg.Text
        End If

        ' Remarks follow the same rule with trimmed exact matches; remarks that are not
        ' placeholders are stored untrimmed.
        If txtRemarks.Text.Trim.ToLower = "bemerkungen" Or txtRemarks.Text.Trim.ToLower = "bemerkungen." Or txtRemarks.Text.Trim.ToLower = "bemerkungen.." Or txtRemarks.Text.ToLower.Contains("bemerkungen...") _
           Or txtRemarks.Text.Trim.ToLower = "remarks" Or txtRemarks.Text.Trim.ToLower = "remarks." Or txtRemarks.Text.Trim.ToLower = "remarks.." Or txtRemarks.Text.ToLower.Contains("remarks...") Then
            ItemRemarks = ""
        Else
            ItemRemarks = txtRemarks.Text
        End If

        ' The date is written back even if the amount check below keeps the dialog open.
        ItemDate = dtpDate.Value

        ' The category, sub-category, remarks and date are already written before this amount
        ' check, so they are updated even when the dialog stays open.
        If txtAmount.Text <> "" Then
            ' A zero amount is refused: entering "0" puts the previous ItemAmount back into the
            ' text box and keeps the dialog open.
            If CSng(txtAmount.Text) = 0 Then
                ' Assigning the Double to Text converts it without the two-decimal format used on
                ' load.
                txtAmount.Text = ItemAmount                 ' restore amount
                txtAmount.Focus()                           ' Set focus into amount-field with amount when amount = zero
                Exit Sub
            Else
                ' Only a non-zero amount replaces ItemAmount, so ItemAmount is never set to zero
                ' here.
                ItemAmount = CDbl(txtAmount.Text)
            End If
        Else
            ' An empty amount is handled like zero: the old value comes back and the dialog stays
            ' open.
            txtAmount.Text = ItemAmount                     ' restore amount
            txtAmount.Focus()                               ' Set focus into amount-field with amount = ""
            Exit Sub
        End If

        ' After closing, the properties hold the edited values, with any placeholder saved as an
        ' empty string.
        Me.Close()                                          ' Close dialog after OK

    End Sub

    ' Sub to show texts in selected language
    Private Sub SetLanguageEditItem()

        ' Set current language
        Select Case MainOptions.Language
            ' Only the window title depends on the language here; the placeholders are set by the
            ' event handlers.
            Case Is = "Deutsch"
                Me.Text = "Eintrag bearbeiten..."

            Case Is = "English"
                Me.Text = "Edit item..."

            ' Unknown languages get the English title.
            Case Else
                Me.Text = "Edit item..."
        End Select

    End Sub

    ' Sub to refresh category list
    Private Sub Set_Categ_EditItem(ByVal Category() As Categ)
        Dim i As Integer

        ' The list is cleared first, so calling this again does not add the names twice.
        i = 0

        ' remove items
        cmbCateg.Items.Clear()

        ' Fill list with the category names
        If Not (IsNothing(Category)) Then
            ' Names are added in array order, so list index i always refers to Category(i);
            ' Set_SubCateg_EditItem relies on this. A Nothing array leaves the list empty.
            For i = 0 To UBound(Category) Step 1
                With cmbCateg
                    .Items.Add(Category(i).Name)
                End With
            Next i
        End If

    End Sub

    ' Sub to refresh sub-category list
    Private Sub Set_SubCateg_EditItem(ByVal Category() As Categ)
        ' Fills cmbSubCateg with the sub-categories of the category selected in cmbCateg and sets
        ' its text.
        Dim i As Integer
        Dim j As Integer

        Dim content As String

        i = 0
        j = 0

        content = ""

        ' remove items
        cmbSubCateg.Items.Clear()

        ' Fill list with the sub-categories of the selected category
        If Not (IsNothing(Category)) And cmbCateg.SelectedIndex > -1 Then
            ' The selected list index is used directly as the array index, which only works
            ' because Set_Categ_EditItem adds the names in array order.
            j = cmbCateg.SelectedIndex
            ' Guards the array access: with three categories UBound is 2, so indexes 0 to 2 are
            ' read and anything beyond is skipped.
            If j > -1 And j <= UBound(Category) Then
                ' SubCateg is read as a list that ends with the entry "break";
                ' {"Rent","Power","break"} adds two items.
                content = Category(j).SubCateg(0)

                i = 0
                ' The "break" entry ends the loop and is never added; if SubCateg(0) is already
                ' "break", the list stays empty.
                Do While content <> "break"
                    cmbSubCateg.Items.Add(content)
                    i = i + 1
                    content = Category(j).SubCateg(i)
                Loop

                ' With at least one entry, the first sub-category is selected and shown in black.
                If cmbSubCateg.Items.Count > 0 Then
                    cmbSubCateg.Text = cmbSubCateg.Items(0)
                    cmbSubCateg.ForeColor = Color.Black

                Else
                    ' Without entries, the language placeholder is shown in gray.
                    Select Case MainOptions.Language
                        Case Is = "Deutsch"
                            cmbSubCateg.Text = "Unterkategorie..."
                        Case Is = "English"
                            cmbSubCateg.Text = "Sub category..."
                        Case Else
                            cmbSubCateg.Text = "Sub category..."
                    End Select
                    cmbSubCateg.ForeColor = Color.Gray
                End If
            End If
        End If


    End Sub


End Class
