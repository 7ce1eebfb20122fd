' Dialog for adding or editing a reward point account made of a name, a link and remarks. The
' caller sets NewItem and, for an edit, ItemName, ItemLink and ItemRemarks before the form loads.
' Load copies those properties into the text boxes and clears FormSave. Every change to a text box
' is passed through Kontr_TextBox_PreventChar with the same five characters. btnOK_Click writes
' the boxes back to the properties and sets FormSave only when the name is not empty, so after
' closing FormSave separates a confirmed entry from any other way of closing.
Imports System.Data

Public Class frmEditRewPointAcc
    ''' <summary>
    ''' Decides both the caption chosen in SetLanguageEditRewPointAcc and whether Load fills the
    ''' boxes from the properties.
    ''' </summary>
    Private _NewItem As Boolean
    Public Property NewItem() As Boolean
        Get
            Return _NewItem
        End Get
        Set(ByVal value As Boolean)
            _NewItem = value
        End Set
    End Property
    Private _ItemName As String
    Public Property ItemName() As String
        Get
            Return _ItemName
        End Get
        Set(ByVal value As String)
            _ItemName = value
        End Set
    End Property
    Private _ItemLink As String
    Public Property ItemLink() As String
        Get
            Return _ItemLink
        End Get
        Set(ByVal value As String)
            _ItemLink = value
        End Set
    End Property
    Private _ItemRemarks As String
    Public Property ItemRemarks() As String
        Get
            Return _ItemRemarks
        End Get
        Set(ByVal value As String)
            _ItemRemarks = value
        End Set
    End Property
    ''' <summary>
    ''' Load sets this to False, and only btnOK_Click sets it to True, after the name check passes;
    ''' closing the form any other way leaves it False.
    ''' </summary>
    Private _FormSave As Boolean
    Public Property FormSave() As Boolean
        Get
            Return _FormSave
        End Get
        Set(ByVal value As Boolean)
            _FormSave = value
        End Set
    End Property
    Private _ItemSelIdx As Integer
    Public Property ItemSelIdx() As Integer
        Get
            Return _ItemSelIdx
        End Get
        Set(ByVal value As Integer)
            _ItemSelIdx = value
        End Set
    End Property

    ''' <summary>
    ''' The captions are set first because they depend on NewItem. For an edit, assigning the stored
    ''' values raises each box's TextChanged if the value differs from its current text, so
    ''' preloaded values go through the same character filter as typed input.
    ''' </summary>
    Private Sub frmEditRewPointAcc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguageEditRewPointAcc()
        If Not NewItem Then
            txtName.Text = ItemName
            txtLink.Text = ItemLink
            txtRemarks.Text = ItemRemarks
        End If
        FormSave = False
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Dim strDeselectChar(4) As String
        Dim lngCurPos As Integer
        Dim strText As String

        strDeselectChar(0) = ";"
        strDeselectChar(1) = "<"
        strDeselectChar(2) = ">"
        strDeselectChar(3) = ","
        strDeselectChar(4) = vbTab

        ' The caret position is captured before the helper runs. The text and position are then
        ' read back from the variables and written to the box, so whatever the helper leaves in
        ' them takes effect. SelectionStart is restored after Text is assigned because assigning
        ' Text moves the caret to the start of the box.
        lngCurPos = txtName.SelectionStart
        strText = txtName.Text
        Kontr_TextBox_PreventChar(strText, lngCurPos, strDeselectChar)
        txtName.Text = strText
        txtName.SelectionStart = lngCurPos
    End Sub
    Private Sub txtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtName.KeyPress
        ' Enter in the name box moves focus to the link box instead of confirming; the other boxes
        ' have no such handling.
        If e.KeyChar = vbCr Then
            txtLink.Focus()
        End If
    End Sub

    Private Sub txtLink_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLink.TextChanged
        Dim strDeselectChar(4) As String
        Dim lngCurPos As Integer
        Dim strText As String

        strDeselectChar(0) = ";"
        strDeselectChar(1) = "<"
        strDeselectChar(2) = ">"
        strDeselectChar(3) = ","
        strDeselectChar(4) = vbTab

        lngCurPos = txtLink.SelectionStart
        strText = txtLink.Text
        Kontr_TextBox_PreventChar(strText, lngCurPos, strDeselectChar)
        txtLink.Text = strText
        txtLink.SelectionStart = lngCurPos
    End Sub

    Private Sub txtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.TextChanged
        Dim strDeselectChar(4) As String
        Dim lngCurPos As Integer
        Dim strText As String

        strDeselectChar(0) = ";"
        strDeselectChar(1) = "<"
        strDeselectChar(2) = ">"
        strDeselectChar(3) = ","
        strDeselectChar(4) = vbTab

        lngCurPos = txtRemarks.SelectionStart
        strText = txtRemarks.Text
        Kontr_TextBox_PreventChar(strText, lngCurPos, strDeselectChar)
        txtRemarks.Text = strText
        txtRemarks.SelectionStart = lngCurPos
    End Sub
    ''' <summary>
    ''' Clicking a box selects its whole content, so typing replaces the stored value in one step.
    ''' </summary>
    Private Sub txtName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.Click
        txtName.SelectAll()
    End Sub

    Private Sub txtLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLink.Click
        txtLink.SelectAll()
    End Sub
    Private Sub txtRemarks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.Click
        txtRemarks.SelectAll()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim CheckRow As DataRow = Nothing
        Dim SelItem As String = ""
        ' Only the name is required, and link and remarks are copied even when empty. For example,
        ' the name "Miles" with an empty link and empty remarks stores all three and sets
        ' FormSave.
        If txtName.Text <> "" Then
            ItemName = txtName.Text
            ItemLink = txtLink.Text
            ItemRemarks = txtRemarks.Text
            FormSave = True
        Else
            ' An empty name shows a message in MainOptions.Language, using the new-account wording
            ' when NewItem is set; any language other than Deutsch gets the English text.
            Select Case MainOptions.Language
                Case "Deutsch"
                    If NewItem Then
                        MsgBox("Bitte geben Sie einen Namen für das neue Konto ein!", MsgBoxStyle.OkOnly, MsgTitle)
                    Else
                        MsgBox("Bitte geben Sie einen Namen für das Konto ein!", MsgBoxStyle.OkOnly, MsgTitle)
                    End If
                Case "English"
                    If NewItem Then
                        MsgBox("Please enter a name for the new account!", MsgBoxStyle.OkOnly, MsgTitle)
                    Else
                        MsgBox("Please enter a name for the account!", MsgBoxStyle.OkOnly, MsgTitle)
                    End If
                Case Else
                    If NewItem Then
                        MsgBox("Please enter a name for the new account!", MsgBoxStyle.OkOnly, MsgTitle)
                    Else
                        MsgBox("Please enter a name for the account!", MsgBoxStyle.OkOnly, MsgTitle)
                    End If
            End Select
            ' Focus returns to the name box and Exit Sub skips Close, so the dialog stays open
            ' with FormSave still False.
            txtName.Focus()
            Exit Sub
        End If
        Close()
    End Sub

    Private Sub SetLanguageEditRewPointAcc()
        ' Sets the caption by language and NewItem, and also sets the remarks label; any unlisted
        ' language falls back to the English texts, as in btnOK_Click.
        Select Case MainOptions.Language
            Case "Deutsch"
                If NewItem Then
                    Text = "Neues Punktekonto anlegen..."
                Else
                    Text = "Punktekonto bearbeiten..."
                End If
                lblRemarks.Text = "Bemerkungen"
            Case "English"
                If NewItem Then
                    Text = "Add new reward point account..."
                Else
                    Text = "Edit reward point account..."
                End If
                lblRemarks.Text = "Remarks"
            Case Else
                If NewItem Then
                    Text = "Add new reward point account..."
                Else
                    Text = "Edit reward point account..."
                End If
                lblRemarks.Text = "Remarks"
        End Select
    End Sub
End Class
