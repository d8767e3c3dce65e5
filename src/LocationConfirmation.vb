''' <summary>
''' Shows a storage location (store, room, row, column, height) and a pallet number in a modal
''' dialog and returns the user's yes/no answer. OpenForm fills the labels through write-only
''' setters, blocks on ShowDialog, then reads mbReturn, which the Yes/No buttons and the
''' Enter/Escape keys set before hiding the form.
''' </summary>
Public Class LocationConfirmation
    ''' <summary>
    ''' Carries the answer from the button and key handlers back to OpenForm.
    ''' </summary>
    Private mbReturn As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private WriteOnly Property LocationStore() As String
        Set(ByVal Value As String)
            lblLocationStore.Text = Value
        End Set
    End Property

    Private WriteOnly Property LocationRoom() As String
        Set(ByVal Value As String)
            lblLocationRoom.Text = Value
        End Set
    End Property

    Private WriteOnly Property LocationRow() As String
        Set(ByVal Value As String)
            lblLocationRow.Text = Value
        End Set
    End Property

    Private WriteOnly Property LocationColumn() As String
        Set(ByVal Value As String)
            lblLocationColumn.Text = Value
        End Set
    End Property

    Private WriteOnly Property LocationHeight() As String
        Set(ByVal Value As String)
            lblLocationHeight.Text = Value
        End Set
    End Property

    Private WriteOnly Property PalletNumber() As String
        Set(ByVal Value As String)
            ' Shows only the text after the first 12 characters, so a 15-character item shows its
            ' last 3. An item shorter than 12 characters throws.
            lblPalletNumber.Text = Value.Substring(12)
        End Set
    End Property

    Public Function OpenForm(ByVal szLocationStore As String, ByVal szLocationRoom As String, ByVal szLocationRow As String, ByVal szLocationColumn As String, ByVal szLocationHeight As String, ByVal szItem As String) As Boolean

        LocationStore = szLocationStore
        LocationRoom = szLocationRoom
        LocationRow = szLocationRow
        LocationColumn = szLocationColumn
        LocationHeight = szLocationHeight
        PalletNumber = szItem

        ShowDialog()
        ' mbReturn is not reset before ShowDialog, so closing the window another way returns the
        ' last value set, which starts as False.
        OpenForm = mbReturn

    End Function

    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        mbReturn = True
        Me.Hide()
    End Sub

    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        mbReturn = False
        Me.Hide()
    End Sub

    Private Sub LocationConfirmation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter acts as Yes and Escape as No. Other keys are ignored.
        Select Case e.KeyCode
            Case Keys.Escape
                mbReturn = False
                Me.Hide()
            Case Keys.Enter
                mbReturn = True
                Me.Hide()
        End Select
    End Sub
End Class
