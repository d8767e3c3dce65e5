' Stands in for the real KiwiPpcRf server: carries one HttpListener request into ASP.NET
' (HttpRuntime) and its answer back. The request body is read in full first; the answer is
' collected and sent, with its length, when ASP.NET ends the request.
' Paths are matched without regard to case, as IIS does (the program's Locate dialog suggests
' "kiwippcrfserver/kiwippcrfserver.asmx").
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Web

''' <summary>
''' Builds an ASP.NET worker request from one HttpListenerContext. The constructor keeps the query
''' without its leading "?" and unescapes the path. For a path under the application's virtual path,
''' it gives the first segment after it the casing of a same-named file in the application folder.
''' It then splits the path after ".asmx" into file path and path info:
''' "/kiwippcrfserver/kiwippcrfserver.asmx/Op" gives file path
''' "/KiwiPpcRfServer/KiwiPpcRfServer.asmx" and path info "/Op". ReadEntityBody returns 0 because
''' the preloaded body is the whole body. The status, headers and output that ASP.NET sends are only
''' queued until EndOfRequest. EndOfRequest applies them only on its first call, leaves out the
''' headers that HttpListener sets itself, ignores failures while writing and still closes the
''' response.
''' </summary>
Friend Class cListenerWorkerRequest
    Inherits HttpWorkerRequest

    Private ReadOnly mctx As HttpListenerContext
    Private ReadOnly mszAppPhysical As String
    Private ReadOnly mszAppVirtual As String
    Private ReadOnly mszFilePath As String
    Private ReadOnly mszPathInfo As String
    Private ReadOnly mszQuery As String
    Private ReadOnly mbytBody As Byte()

    Private ReadOnly mstmOut As New MemoryStream()
    Private ReadOnly mcolHeaders As New List(Of KeyValuePair(Of String, String))
    Private mnStatus As Integer = 200
    Private mszStatus As String = "OK"
    Private mbEnded As Boolean

    Public Sub New(ByVal ctx As HttpListenerContext, ByVal szAppPhysical As String)
        mctx = ctx
        mszAppPhysical = szAppPhysical
        If Not mszAppPhysical.EndsWith(Path.DirectorySeparatorChar) Then
            mszAppPhysical &= Path.DirectorySeparatorChar
        End If
        mszAppVirtual = HttpRuntime.AppDomainAppVirtualPath

        mszQuery = ctx.Request.Url.Query
        If mszQuery.StartsWith("?") Then mszQuery = mszQuery.Substring(1)

        Dim szPath As String = pvteCanonicalPath(Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath))
        Dim nAsmx As Integer = szPath.IndexOf(".asmx/", StringComparison.OrdinalIgnoreCase)
        If nAsmx >= 0 Then
            mszFilePath = szPath.Substring(0, nAsmx + 5)
            mszPathInfo = szPath.Substring(nAsmx + 5)
        Else
            mszFilePath = szPath
            mszPathInfo = ""
        End If

        Using stmBody As New MemoryStream()
            If ctx.Request.HasEntityBody Then
                ctx.Request.InputStream.CopyTo(stmBody)
            End If
            mbytBody = stmBody.ToArray()
        End Using
    End Sub

    ' "/kiwippcrfserver/kiwippcrfserver.asmx" -> "/KiwiPpcRfServer/KiwiPpcRfServer.asmx"
    Private Function pvteCanonicalPath(ByVal szPath As String) As String
        Dim nLength As Integer = mszAppVirtual.Length
        If szPath.Length < nLength OrElse String.Compare(szPath, 0, mszAppVirtual, 0, nLength, StringComparison.OrdinalIgnoreCase) <> 0 Then
            Return szPath
        End If
        If szPath.Length > nLength AndAlso szPath(nLength) <> "/"c Then
            Return szPath
        End If

        Dim szParts() As String = szPath.Substring(nLength).TrimStart("/"c).Split("/"c)
        If szParts(0).Length > 0 AndAlso Directory.Exists(mszAppPhysical) Then
            For Each szFile As String In Directory.GetFiles(mszAppPhysical)
                Dim szName As String = Path.GetFileName(szFile)
                If String.Equals(szName, szParts(0), StringComparison.OrdinalIgnoreCase) Then
                    szParts(0) = szName
                    Exit For
                End If
            Next
        End If
        Return mszAppVirtual & "/" & String.Join("/", szParts)
    End Function

    ' --- the request ---

    Public Overrides Function GetUriPath() As String
        Return mszFilePath & mszPathInfo
    End Function

    Public Overrides Function GetQueryString() As String
        Return mszQuery
    End Function

    Public Overrides Function GetRawUrl() As String
        If mszQuery.Length > 0 Then Return GetUriPath() & "?" & mszQuery
        Return GetUriPath()
    End Function

    Public Overrides Function GetHttpVerbName() As String
        Return mctx.Request.HttpMethod
    End Function

    Public Overrides Function GetHttpVersion() As String
        Return "HTTP/" & mctx.Request.ProtocolVersion.ToString()
    End Function

    Public Overrides Function GetProtocol() As String
        Return "http"
    End Function

    Public Overrides Function GetRemoteAddress() As String
        Return mctx.Request.RemoteEndPoint.Address.ToString()
    End Function

    Public Overrides Function GetRemotePort() As Integer
        Return mctx.Request.RemoteEndPoint.Port
    End Function

    Public Overrides Function GetLocalAddress() As String
        Return mctx.Request.LocalEndPoint.Address.ToString()
    End Function

    Public Overrides Function GetLocalPort() As Integer
        Return mctx.Request.LocalEndPoint.Port
    End Function

    Public Overrides Function GetServerName() As String
        Return mctx.Request.Url.Host
    End Function

    Public Overrides Function GetAppPath() As String
        Return mszAppVirtual
    End Function

    Public Overrides Function GetAppPathTranslated() As String
        Return mszAppPhysical
    End Function

    Public Overrides Function GetFilePath() As String
        Return mszFilePath
    End Function

    Public Overrides Function GetFilePathTranslated() As String
        Return MapPath(mszFilePath)
    End Function

    Public Overrides Function GetPathInfo() As String
        Return mszPathInfo
    End Function

    Public Overrides Function MapPath(ByVal virtualPath As String) As String
        Dim szRest As String = virtualPath
        If szRest.StartsWith(mszAppVirtual, StringComparison.OrdinalIgnoreCase) Then
            szRest = szRest.Substring(mszAppVirtual.Length)
        End If
        szRest = szRest.TrimStart("/"c).Replace("/"c, Path.DirectorySeparatorChar)
        Return Path.Combine(mszAppPhysical, szRest)
    End Function

    Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
        If index = HeaderContentLength AndAlso mbytBody.Length > 0 Then
            Return mbytBody.Length.ToString()
        End If
        Return mctx.Request.Headers(GetKnownRequestHeaderName(index))
    End Function

    Public Overrides Function GetUnknownRequestHeader(ByVal name As String) As String
        Return mctx.Request.Headers(name)
    End Function

    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Dim colUnknown As New List(Of String())
        For Each szName As String In mctx.Request.Headers.AllKeys
            If GetKnownRequestHeaderIndex(szName) < 0 Then
                colUnknown.Add(New String() {szName, mctx.Request.Headers(szName)})
            End If
        Next
        Return colUnknown.ToArray()
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return mbytBody
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    Public Overrides Function GetTotalEntityBodyLength() As Integer
        Return mbytBody.Length
    End Function

    Public Overrides Function ReadEntityBody(ByVal buffer() As Byte, ByVal size As Integer) As Integer
        Return 0
    End Function

    ' --- the answer ---

    Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
        mnStatus = statusCode
        mszStatus = statusDescription
    End Sub

    Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
        mcolHeaders.Add(New KeyValuePair(Of String, String)(GetKnownResponseHeaderName(index), value))
    End Sub

    Public Overrides Sub SendUnknownResponseHeader(ByVal name As String, ByVal value As String)
        mcolHeaders.Add(New KeyValuePair(Of String, String)(name, value))
    End Sub

    Public Overrides Sub SendResponseFromMemory(ByVal data() As Byte, ByVal length As Integer)
        If length > 0 Then mstmOut.Write(data, 0, length)
    End Sub

    Public Overrides Sub SendResponseFromFile(ByVal filename As String, ByVal offset As Long, ByVal length As Long)
        Using stmFile As New FileStream(filename, FileMode.Open, FileAccess.Read)
            stmFile.Seek(offset, SeekOrigin.Begin)
            Dim bytBuffer(CInt(length) - 1) As Byte
            Dim nRead As Integer = stmFile.Read(bytBuffer, 0, bytBuffer.Length)
            mstmOut.Write(bytBuffer, 0, nRead)
        End Using
    End Sub

    Public Overrides Sub SendResponseFromFile(ByVal handle As IntPtr, ByVal offset As Long, ByVal length As Long)
        Throw New NotSupportedException("SendResponseFromFile by handle")
    End Sub

    Public Overrides Sub FlushResponse(ByVal finalFlush As Boolean)
        ' Everything is sent at EndOfRequest.
    End Sub

    Public Overrides Sub EndOfRequest()
        If mbEnded Then Return
        mbEnded = True

        Dim objResponse As HttpListenerResponse = mctx.Response
        Try
            objResponse.StatusCode = mnStatus
            If Not String.IsNullOrEmpty(mszStatus) Then objResponse.StatusDescription = mszStatus
            For Each kvp As KeyValuePair(Of String, String) In mcolHeaders
                Select Case kvp.Key.ToLowerInvariant()
                    Case "content-length", "transfer-encoding", "connection", "keep-alive", "date", "server"
                        ' set by HttpListener
                    Case "content-type"
                        objResponse.ContentType = kvp.Value
                    Case Else
                        Try
                            objResponse.AddHeader(kvp.Key, kvp.Value)
                        Catch ex As Exception
                        End Try
                End Select
            Next
            objResponse.ContentLength64 = mstmOut.Length
            If mstmOut.Length > 0 Then
                objResponse.OutputStream.Write(mstmOut.GetBuffer(), 0, CInt(mstmOut.Length))
            End If
        Catch ex As Exception
        Finally
            Try
                objResponse.Close()
            Catch ex As Exception
            End Try
        End Try
    End Sub

End Class
