' Stands in for the real KiwiPpcRf server: the part of the host that lives in ASP.NET's
' application domain. It listens on 127.0.0.1:<port> with HttpListener and hands every request
' to HttpRuntime, which runs KiwiPpcRfServer.asmx. (Mono's HttpListener answers a client's
' "Expect: 100-continue" itself before the body is read.)
Imports System.IO
Imports System.Net
Imports System.Web

Public Class cServerHost
    Inherits MarshalByRefObject

    ' The service reads its working folder from this application-domain value.
    Public Const WORK_FOLDER_KEY As String = "KiwiPpcRfServer.WorkFolder"

    Private mlsnListener As HttpListener
    Private mszSitePath As String

    Public Overrides Function InitializeLifetimeService() As Object
        ' Lives as long as its application domain.
        Return Nothing
    End Function

    ' Listens on 127.0.0.1:nPort; with bFreshData the shipped data file is first copied over the
    ' working copy (after the port is bound, before the first request is taken).
    Public Sub Start(ByVal nPort As Integer, ByVal szWorkFolder As String, ByVal bFreshData As Boolean)
        AppDomain.CurrentDomain.SetData(WORK_FOLDER_KEY, szWorkFolder)
        mszSitePath = HttpRuntime.AppDomainAppPath

        mlsnListener = New HttpListener()
        mlsnListener.Prefixes.Add("http://127.0.0.1:" & nPort.ToString() & "/")
        mlsnListener.Start()
        Try
            Directory.CreateDirectory(szWorkFolder)
            If bFreshData Then
                ' The service builds a fresh working copy from the shipped data files.
                File.Delete(Path.Combine(szWorkFolder, DATA_FILE_NAME))
            End If
        Catch
            mlsnListener.Close()
            Throw
        End Try
        AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf pvteOnDomainUnload
        mlsnListener.BeginGetContext(AddressOf pvteOnContext, Nothing)
    End Sub

    Public Function IsAlive() As Boolean
        Return mlsnListener IsNot Nothing AndAlso mlsnListener.IsListening
    End Function

    Private Sub pvteOnDomainUnload(ByVal sender As Object, ByVal e As EventArgs)
        Try
            mlsnListener.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub pvteOnContext(ByVal ar As IAsyncResult)
        Dim ctx As HttpListenerContext

        Try
            ctx = mlsnListener.EndGetContext(ar)
        Catch ex As Exception
            Return ' closed
        End Try

        Try
            mlsnListener.BeginGetContext(AddressOf pvteOnContext, Nothing)
        Catch ex As Exception
        End Try

        Try
            ' The worker request answers the client in its EndOfRequest.
            HttpRuntime.ProcessRequest(New cListenerWorkerRequest(ctx, mszSitePath))
        Catch ex As Exception
            Try
                ctx.Response.StatusCode = 500
                ctx.Response.Close()
            Catch ex2 As Exception
            End Try
        End Try
    End Sub

End Class
