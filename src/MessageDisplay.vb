' Shows one message taken from a data row and lets the user acknowledge it. OpenForm fills the
' form from the row's Time, Message, ID and Ack columns, subscribes to the shared
' gobjEvents.evtSendMessage event and shows the form. While subscribed, RF availability messages
' switch the acknowledge button. Acknowledging raises UserHasAcknowledged with the stored ID, and
' closing unsubscribes and hides the form.
Partial Public Class MessageDisplay

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    Private mszMessageID As String = ""
    Private mbAcknowledged As Boolean = False

    Public Event UserHasAcknowledged(ByVal szMessageID As String)

    Public Sub OpenForm(ByRef row As System.Data.DataRow)

        Dim szMessage As String = ""
        Try

            Me.Text = RadSqlHelper.GetFormText()
            ' A Time value equal to the literal "1/01/200" is shown as a blank label rather than
            ' as text.
            If row.Item("Time") <> "1/01/200" Then
                lblMessageSent.Text = CStr(row.Item("Time"))
            Else
                lblMessageSent.Text = ""
            End If

            szMessage = CStr(row.Item("Message"))
            Me.txtDisplay.Text = szMessage
            mszMessageID = CStr(row.Item("ID"))

            btnAck.Enabled = gobjRFConnection.IsConnected

            ' A row already marked "Y" keeps the button off whatever the connection state; any
            ' other value enables it only while gobjRFConnection reports a connection.
            If row.Item("Ack") = "Y" Then
                mbAcknowledged = True
                btnAck.Enabled = False
            Else
                mbAcknowledged = False
                btnAck.Enabled = gobjRFConnection.IsConnected
            End If

            AddHandler gobjEvents.evtSendMessage, AddressOf mobjObjectEvents_evtSendMessage

            Me.Show()

        Catch ex As Exception
            MsgBox("OpenForm :" & ex.Message)
        End Try

    End Sub

    Private Sub mobjObjectEvents_evtSendMessage(ByVal MessageClass As cObjectEvents.eMessageClass, ByVal MessageType As cObjectEvents.eMessageType, ByVal args As Object)

        Try
            Select Case MessageClass
                Case cObjectEvents.eMessageClass.RFAvailable
                    ' mbAcknowledged keeps the button off after acknowledgement, so args of True
                    ' then still gives False.
                    btnAck.Enabled = CBool(args) AndAlso Not mbAcknowledged
            End Select

        Catch ex As Exception
            MsgBox("MessageDisplay.mobjObjectEvents_evtSendMessage :" & ex.Message)

        End Try

    End Sub

    Private Sub CloseForm()

        ' This pairs with the AddHandler in OpenForm, so the hidden form stops reacting to RF
        ' events.
        RemoveHandler gobjEvents.evtSendMessage, AddressOf mobjObjectEvents_evtSendMessage
        Me.Hide()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call CloseForm()
    End Sub

    Private Sub btnAck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAck.Click
        RaiseEvent UserHasAcknowledged(Me.mszMessageID)
        mbAcknowledged = True
        btnAck.Enabled = False
    End Sub

End Class
