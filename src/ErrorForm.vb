''' <summary>
''' The error dialog of cErrorHandler.ApplicationErrorHandler: the message, and the module and
''' procedure it came from.
''' </summary>
Partial Public Class ErrorForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each property reads and writes its control's text directly, with no separate field. Values
    ''' set before the form is shown appear as soon as it opens.
    ''' </summary>
    Public Property ErrorMessage() As String
        Get
            Return txtErrorMessage.Text
        End Get
        Set(ByVal value As String)
            txtErrorMessage.Text = value
        End Set
    End Property

    Public Property CodeModule() As String
        Get
            Return lblCodeModule.Text
        End Get
        Set(ByVal value As String)
            lblCodeModule.Text = value
        End Set
    End Property

    Public Property CodeProcedure() As String
        Get
            Return lblCodeProcedure.Text
        End Get
        Set(ByVal value As String)
            lblCodeProcedure.Text = value
        End Set
    End Property

    ''' <summary>
    ''' OK closes the dialog. The properties keep whatever text was last assigned to them.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

End Class
