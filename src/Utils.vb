''' <summary>
''' Operating system checks used by SplashScreen.OSVersion, read from the running system.
''' Windows Mobile 6 runs on Windows CE 5.2, Windows Mobile 5.0 on CE 5.1, Windows Mobile 2003
''' SE on CE 4.21 and Windows Mobile 2003 on CE 4.20; plain Windows CE 5.0 is CE 5.0.
''' </summary>
Public Class Utils

    Private Shared Function pvteIsWindowsCE(ByVal nMajor As Integer, ByVal nMinor As Integer) As Boolean
        Dim objOS As OperatingSystem = Environment.OSVersion
        Return objOS.Platform = PlatformID.WinCE AndAlso objOS.Version.Major = nMajor AndAlso objOS.Version.Minor = nMinor
    End Function

    Public Shared Function IsWindowsMobile6() As Boolean
        Return pvteIsWindowsCE(5, 2)
    End Function

    Public Shared Function IsWindowsMobile50() As Boolean
        Return pvteIsWindowsCE(5, 1)
    End Function

    Public Shared Function IsWindowsMobile2003SE() As Boolean
        Return pvteIsWindowsCE(4, 21)
    End Function

    Public Shared Function IsWindowsMobile2003() As Boolean
        Return pvteIsWindowsCE(4, 20)
    End Function

    Public Shared Function IsWindowsCE50() As Boolean
        Return pvteIsWindowsCE(5, 0)
    End Function

End Class
