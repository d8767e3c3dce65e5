' Stands in for the real KiwiPpcRf server (the warehouse's web server): the start of the small
' host that serves the stand-in web service KiwiPpcRfServer.asmx on 127.0.0.1 only.
'
'   mono bin/KiwiPpcRfServerHost.exe <port> [working folder]
'
' The site is the folder above this exe's bin/. At start the shipped data file is copied into the
' working folder (default: <site>/work), and the service keeps its changes there.
Imports System.IO
Imports System.Threading
Imports System.Web.Hosting

Public Module HostMain

    Public Const VIRTUAL_DIRECTORY As String = "/KiwiPpcRfServer"
    Public Const DATA_FILE_NAME As String = "KiwiPpcRfServerData.xml"

    Public Function Main(ByVal args() As String) As Integer
        Dim nPort As Integer
        Dim szSite As String
        Dim szWork As String
        Dim objHost As cServerHost

        If args.Length < 1 OrElse Not Integer.TryParse(args(0), nPort) OrElse nPort < 1 OrElse nPort > 65535 Then
            Console.Error.WriteLine("Usage: mono KiwiPpcRfServerHost.exe <port> [working folder]")
            Return 2
        End If

        Try
            szSite = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ".."))
            If args.Length > 1 Then
                szWork = Path.GetFullPath(args(1))
            Else
                szWork = Path.Combine(szSite, "work")
            End If

            ' A fresh copy of the shipped data for every start (made once the port is ours); the
            ' service saves its changes there.
            objHost = pvteStartHost(szSite, nPort, szWork, True)
            Console.WriteLine("KiwiPpcRf stand-in listening on http://127.0.0.1:{0}{1}/KiwiPpcRfServer.asmx (data: {2})", _
                              nPort, VIRTUAL_DIRECTORY, Path.Combine(szWork, DATA_FILE_NAME))
        Catch ex As Exception
            Console.Error.WriteLine("KiwiPpcRf stand-in: cannot start: " & ex.Message)
            Return 1
        End Try

        ' ASP.NET unloads its application domain when bin/ or web.config change (e.g. a rebuild);
        ' the listener lives in that domain, so it is started again in the new one.
        Do
            Thread.Sleep(1000)
            Dim bAlive As Boolean
            Try
                bAlive = objHost.IsAlive()
            Catch ex As Exception
                bAlive = False
            End Try
            If Not bAlive Then
                Console.WriteLine("KiwiPpcRf stand-in: web application restarted")
                Try
                    objHost = pvteStartHost(szSite, nPort, szWork, False)
                Catch ex As Exception
                    Console.Error.WriteLine("KiwiPpcRf stand-in: restart failed: " & ex.Message)
                End Try
            End If
        Loop
    End Function

    Private Function pvteStartHost(ByVal szSite As String, ByVal nPort As Integer, ByVal szWork As String, ByVal bFreshData As Boolean) As cServerHost
        Dim objHost As cServerHost
        objHost = CType(ApplicationHost.CreateApplicationHost(GetType(cServerHost), VIRTUAL_DIRECTORY, szSite), cServerHost)
        objHost.Start(nPort, szWork, bFreshData)
        Return objHost
    End Function

End Module
