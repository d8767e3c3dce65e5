Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Runs the stand-in KiwiPpcRf server (stubs/KiwiPpcRfServer) on a free port of 127.0.0.1, with
''' fresh data, for the tests of one class.
''' </summary>
Public Class cServerFixture
    Implements IDisposable

    Public ReadOnly Url As String
    Public ReadOnly WorkFolder As String
    Private ReadOnly mobjProcess As Process

    ''' <summary>
    ''' Finds the folder holding IxnoLor.sln, starts the server host under mono with a port and work
    ''' folder, and returns only once its output contains "listening".
    ''' </summary>
    Public Sub New()
        Dim szRoot As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(szRoot, "IxnoLor.sln"))
            ' TrimEnd drops a trailing slash, so GetDirectoryName yields the parent folder rather
            ' than the same one.
            szRoot = Path.GetDirectoryName(szRoot.TrimEnd("/"c))
        Loop
        ' Port 0 makes the OS choose a free port, and the listener is stopped so the server can
        ' bind that port.
        Dim objListener As New TcpListener(IPAddress.Loopback, 0)
        objListener.Start()
        Dim nPort As Integer = CType(objListener.LocalEndpoint, IPEndPoint).Port
        objListener.Stop()
        ' The folder name carries the port, so each fixture gets its own folder.
        WorkFolder = Path.Combine(Path.GetTempPath(), "kiwippcrf-" & nPort.ToString())
        mobjProcess = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}""",
            Path.Combine(szRoot, "stubs/KiwiPpcRfServer/bin/KiwiPpcRfServerHost.exe"), nPort, WorkFolder)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Do
            Dim szLine As String = mobjProcess.StandardOutput.ReadLine()
            ' A Nothing line means the output ended before the server reported listening.
            If szLine Is Nothing Then Throw New InvalidOperationException("The stand-in server did not start.")
            If szLine.Contains("listening") Then Exit Do
        Loop
        Url = "http://127.0.0.1:" & nPort.ToString() & "/KiwiPpcRfServer/KiwiPpcRfServer.asmx"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' WaitForExit makes sure the process has ended before Dispose returns.
        mobjProcess.Kill()
        mobjProcess.WaitForExit()
    End Sub

End Class
