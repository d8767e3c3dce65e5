Option Strict Off
Option Explicit On
''' <summary>
''' Pairs a prefix with a description so one object can sit in a list control, which shows the
''' ToString text.
''' </summary>
Public Class myComboBoxItem
    Private mszPrefix As String
    Private mszDescription As String

    Public Property Prefix() As String
        Get
            Return mszPrefix
        End Get
        Set(ByVal Value As String)
            mszPrefix = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mszDescription
        End Get
        Set(ByVal Value As String)
            mszDescription = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' For example, Prefix "A" and Description "Alpha" display as "A - Alpha".
        Return mszPrefix & " - " & mszDescription
    End Function
End Class

Public Class LocateWebService

    ''' <summary>
    ''' Set by the Cancel handler: True when CreateBatchDatabaseAndUser reported failure, otherwise
    ''' False.
    ''' </summary>
    Private mbForCancel As Boolean
    ''' <summary>
    ''' Holds either the stored address loaded in OpenForm or the last address composed by
    ''' getWebServiceUrl.
    ''' </summary>
    Private WebServiceUrl As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Rebuilds the address from the current, trimmed text box contents on every call and caches it
    ''' in the field as a side effect.
    ''' </summary>
    Private Function getWebServiceUrl() As String
        WebServiceUrl = "http://" & WebServiceUrl1 & "/" & WebServiceUrl2 & "/" & WebServiceUrl3
        getWebServiceUrl = WebServiceUrl
    End Function

    Public Property WebServiceUrl1() As String
        Get
            ' Trimming here means the composed URL and FormIsValid never see leading or trailing
            ' spaces.
            WebServiceUrl1 = txtWebserviceUrl1.Text.Trim
        End Get
        Set(ByVal Value As String)
            txtWebserviceUrl1.Text = Value
        End Set
    End Property
    Public Property WebServiceUrl2() As String
        Get
            WebServiceUrl2 = txtWebserviceUrl2.Text.Trim
        End Get
        Set(ByVal Value As String)
            txtWebserviceUrl2.Text = Value
        End Set
    End Property
    Public Property WebServiceUrl3() As String
        Get
            WebServiceUrl3 = txtWebserviceUrl3.Text.Trim
        End Get
        Set(ByVal Value As String)
            txtWebserviceUrl3.Text = Value
        End Set
    End Property
    Public Function OpenForm() As Boolean
        ' An empty stored address means nothing has been saved yet, so placeholder parts are shown
        ' with the first part selected for overtyping.
        If BeginEnd.gobjSetting.WebserviceUrl = "" Then   'set default settings
            Me.WebServiceUrl1 = "your-server"
            Me.WebServiceUrl2 = "kiwippcrfserver"
            Me.WebServiceUrl3 = "kiwippcrfserver.asmx"
            txtWebserviceUrl1.SelectAll()
            txtWebserviceUrl1.Focus()
        Else
            Me.WebServiceUrl = BeginEnd.gobjSetting.WebserviceUrl
            Dim szAddress As String = Me.WebServiceUrl
            If szAddress.StartsWith("http://") Then szAddress = szAddress.Substring(7)
            ' The limit of 3 keeps any extra slashes in the last part, so "host/app/sub/svc.asmx"
            ' gives "host", "app" and "sub/svc.asmx". Boxes for missing parts keep their existing
            ' text.
            Dim szParts() As String = szAddress.Split(New Char() {"/"c}, 3)
            Me.WebServiceUrl1 = szParts(0)
            If szParts.Length > 1 Then Me.WebServiceUrl2 = szParts(1)
            If szParts.Length > 2 Then Me.WebServiceUrl3 = szParts(2)
        End If
        ' The compact layout must be applied before ShowDialog so the form opens already resized.
        If BeginEnd.gobjSetting.IsCV30 = True Then
            Me.CV30LocateWebService()
        End If
        ' Blocks until a button handler calls CloseForm.
        Me.ShowDialog()
    End Function
    ''' <summary>
    ''' Repositions and resizes every control for a smaller 328 by 216 form.
    ''' </summary>
    Private Sub CV30LocateWebService()
        Me.Size = New System.Drawing.Size(328, 216)
        Label1.Location = New System.Drawing.Point(8, 4)
        Label1.Size = New System.Drawing.Size(312, 28)
        Label2.Location = New System.Drawing.Point(6, 39)
        Label2.Size = New System.Drawing.Size(72, 24)
        Label4.Location = New System.Drawing.Point(7, 65)
        Label4.Size = New System.Drawing.Size(40, 20)
        txtWebserviceUrl1.Location = New System.Drawing.Point(47, 62)
        txtWebserviceUrl1.Size = New System.Drawing.Size(166, 20)
        txtWebserviceUrl2.Location = New System.Drawing.Point(47, 90)
        txtWebserviceUrl2.Size = New System.Drawing.Size(166, 20)
        txtWebserviceUrl3.Location = New System.Drawing.Point(47, 119)
        txtWebserviceUrl3.Size = New System.Drawing.Size(166, 20)

        Label3.Location = New System.Drawing.Point(8, 148)
        Label3.Size = New System.Drawing.Size(312, 30)

        cmdSave.Location = New System.Drawing.Point(120, 32)
        cmdSave.Size = New System.Drawing.Size(72, 24)
        cmdCancel.Location = New System.Drawing.Point(198, 32)
        cmdCancel.Size = New System.Drawing.Size(118, 24)
        Label5.Location = New System.Drawing.Point(214, 65)
        Label5.Size = New System.Drawing.Size(10, 20)
        Label6.Location = New System.Drawing.Point(214, 92)
        Label6.Size = New System.Drawing.Size(10, 20)
    End Sub
    Public Function CloseForm()
        Me.Close()
    End Function

    Public Function FormIsValid() As Boolean
        ' The concatenation is empty only when all three trimmed parts are empty, so any single
        ' filled part passes.
        If (WebServiceUrl1 & WebServiceUrl2 & WebServiceUrl3).Length() <= 0 Then
            cErrorHandler.ApplicationErrorHandler("Please enter a valid WebService address.", True)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' A successful GetDatabaseNameList call against the given URL is the test that the address
    ''' points at a working service.
    ''' </summary>
    Private Function pvteValidateWebService(ByVal szUrl As String) As Boolean
        Dim objDataSet As DataSet
        Dim bSuccess As Boolean
        Dim szErrorMessage As String
        Try
            Dim lobjBusinessTier As New localhost1.KiwiPpcRf
            lobjBusinessTier.Url = szUrl

            objDataSet = New DataSet
            bSuccess = lobjBusinessTier.GetDatabaseNameList(objDataSet, szErrorMessage)
            If bSuccess = False Then
                cErrorHandler.ApplicationErrorHandler(szErrorMessage, True)
                Return False
            End If

            ' The saved value is recomposed from the text boxes, which matches szUrl when called
            ' from cmdSave_Click.
            BeginEnd.gobjSetting.WebserviceUrl = getWebServiceUrl()
            Return True

        Catch ex As Exception
            ' No Return runs on this path, so the function yields its default of False and the
            ' form stays open.
            cErrorHandler.ApplicationErrorHandler("LocateWebService", "pvteValidateWebService", ex.Message, True)
        End Try
    End Function

    Private Function pvtePopulateDatabaseConnections() As Boolean
        Dim objDataSet As DataSet
        Dim bSuccess As Boolean
        Dim szErrorMessage As String
        Try
            Dim lobjBusinessTier As New localhost1.KiwiPpcRf
            lobjBusinessTier.Url = BeginEnd.gobjSetting.WebserviceUrl

            bSuccess = lobjBusinessTier.GetDatabaseNameList(objDataSet, szErrorMessage)
            If bSuccess = False Then
                cErrorHandler.ApplicationErrorHandler("webKiwi", "GetDatabaseNameList", szErrorMessage, True)
            End If

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("Logon", "pvtePopulateDatabaseConnections", ex.Message, True)
        End Try
    End Function

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' On failure the first part is reselected so the user can correct the address while the
        ' form stays open.
        If pvteValidateWebService(getWebServiceUrl) = False Then
            txtWebserviceUrl1.SelectAll()
            txtWebserviceUrl1.Focus()
            Exit Sub
        End If
        Me.CloseForm()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim szErrorMessage As String

        ' The form closes whether or not this call succeeds; only ForCancel tells the caller which
        ' happened.
        If RadSqlHelper.CreateBatchDatabaseAndUser(szErrorMessage) = False Then
            cErrorHandler.ApplicationErrorHandler("LocateWebService", "cmdCancel_Click", szErrorMessage, True)
            mbForCancel = True
        Else
            mbForCancel = False
        End If

        Me.CloseForm()
    End Sub

    ''' <summary>
    ''' Meaningful only after Cancel was clicked; it stays False if the form was closed by Save.
    ''' </summary>
    Public ReadOnly Property ForCancel() As Boolean
        Get
            Return mbForCancel
        End Get
    End Property

End Class
