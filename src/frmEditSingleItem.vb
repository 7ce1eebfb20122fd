''' <summary>
''' Dialog for entering or editing a single text item. Load sets the caption by language and
''' NewItem, then fills the box from ItemName for an edit or clears it for a new item. Every edit
''' passes through Kontr_TextBox_PreventChar with the same five characters as the account dialog. OK
''' or Enter copies a non-empty text back to ItemName and closes the form.
''' </summary>
Public Class frmEditSingleItem
    Private _ItemName As String
    Public Property ItemName() As String
        Get
            Return _ItemName
        End Get
        Set(ByVal Value As String)
            _ItemName = Value
        End Set
    End Property
    Private _NewItem As Boolean
    Public Property NewItem() As Boolean
        Get
            Return _NewItem
        End Get
        Set(ByVal Value As Boolean)
            _NewItem = Value
        End Set
    End Property

    Private Sub frmEditSingleItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguageEditSingleItem()
        ' ItemName must be set before the form loads for an edit; a new item always starts with an
        ' empty box, whatever ItemName holds.
        If Not NewItem Then
            txtItem.Text = ItemName
        Else
            txtItem.Text = ""
        End If
    End Sub

    Private Sub txtItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItem.TextChanged
        Dim strDeselectChar(4) As String
        Dim lngCurPos As Integer
        Dim strText As String

        strDeselectChar(0) = ";"
        strDeselectChar(1) = "<"
        strDeselectChar(2) = ">"
        strDeselectChar(3) = ","
        strDeselectChar(4) = vbTab

        lngCurPos = txtItem.SelectionStart
        strText = txtItem.Text
        Kontr_TextBox_PreventChar(strText, lngCurPos, strDeselectChar)
        txtItem.Text = strText
        txtItem.SelectionStart = lngCurPos
    End Sub
    Private Sub txtItem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtItem.KeyPress
        ' Enter confirms directly by calling the OK handler, which receives the key event
        ' arguments as its EventArgs.
        If e.KeyChar = vbCr Then
            btnOK_Click(sender, e)
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The form closes even when the box is empty, and ItemName then keeps its earlier value;
        ' for example, editing "Bonus" and clearing the box leaves ItemName as "Bonus".
        If txtItem.Text <> "" Then ItemName = txtItem.Text
        Close()
    End Sub

    Private Sub SetLanguageEditSingleItem()
        Select Case MainOptions.Language
            Case "Deutsch"
                If NewItem Then
                    Text = "Neuer Eintrag..."
                Else
                    Text = "Eintrag bearbeiten..."
                End If
            Case "English"
                If NewItem Then
                    Text = "New item..."
                Else
                    Text = "Edit item..."
                End If
            Case Else
                If NewItem Then
                    Text = "New item..."
                Else
                    Text = "Edit item..."
                End If
        End Select
    End Sub
End Class
