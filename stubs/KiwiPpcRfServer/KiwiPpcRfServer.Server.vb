' Stands in for the real KiwiPpcRf server: the methods about the server itself, used by the time
' sync (MainMenu.vb, DeviceDateTime.vb), About.vb and Utilities > Test Email (MainMenu.vb):
' its clock and time zone, its versions, and the error e-mail (kept in a file instead).
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class KiwiPpcRfServer

    Public Const EMAIL_LOG_FILE_NAME As String = "EmailErrorToVelleviks.log"

    ' The server's local time, sent without a zone so that the device takes it as it is.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerDateTime", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetServerDateTime() As Date
        Return DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified)
    End Function

    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerTimeZone", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetServerTimeZone() As String
        Return pvteText(TimeZoneInfo.Local.StandardName)
    End Function

    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerTimeZoneDaylightName", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetServerTimeZoneDaylightName() As String
        Return pvteText(TimeZoneInfo.Local.DaylightName)
    End Function

    ' Minutes ahead of UTC now (NZST: 720). The program reads it but does not use it.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerTimeZoneUtcOffset", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetServerTimeZoneUtcOffset() As Integer
        Return CInt(TimeZoneInfo.Local.GetUtcOffset(DateTime.Now).TotalMinutes)
    End Function

    ' UTC now, sent without a zone: the device computes its bias as this minus GetServerDateTime.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerTimeZoneUTC", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetServerTimeZoneUTC() As Date
        Return DateTime.SpecifyKind(DateTime.UtcNow, DateTimeKind.Unspecified)
    End Function

    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetWebserviceVersion", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetWebserviceVersion() As String
        Return pvteServerInfo("WebserviceVersion")
    End Function

    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetKiwiDllVersion", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetKiwiDllVersion() As String
        Return pvteServerInfo("KiwiDllVersion")
    End Function

    ' No e-mail is sent: the message is appended to EmailErrorToVelleviks.log in the working folder,
    ' one line: time <TAB> user <TAB> message <TAB> error text. All three parameters are ByVal, so
    ' only the Boolean reaches the program.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/EmailErrorToVelleviks", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function EmailErrorToVelleviks(ByVal szUser As String, ByVal szMessage As String, ByVal szErrorMessage As String) As Boolean
        Dim szLine As String = String.Join(vbTab, New String() { _
            DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), _
            pvteOneLine(szUser), pvteOneLine(szMessage), pvteOneLine(szErrorMessage)})

        SyncLock cServerData.SyncRoot
            Try
                File.AppendAllText(Path.Combine(cServerData.WorkFolder, EMAIL_LOG_FILE_NAME), szLine & vbLf)
            Catch ex As Exception
                Return False
            End Try
        End SyncLock
        Return True
    End Function

    Private Shared Function pvteOneLine(ByVal szText As String) As String
        If szText Is Nothing Then Return ""
        Return szText.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
    End Function

    Private Shared Function pvteServerInfo(ByVal szColumn As String) As String
        SyncLock cServerData.SyncRoot
            Dim tbl As DataTable = cServerData.Data.Tables("ServerInfo")
            If tbl.Rows.Count = 0 OrElse tbl.Rows(0).IsNull(szColumn) Then Return ""
            Return CStr(tbl.Rows(0)(szColumn))
        End SyncLock
    End Function

End Class
