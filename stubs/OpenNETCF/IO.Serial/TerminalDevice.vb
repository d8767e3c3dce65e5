' Part of the stand-in for OpenNETCF.IO.Serial.Port: a terminal device with no modem control
' lines, such as a pseudo-terminal standing in for a scanner. Mono's SerialPort will not open one
' (setting DTR fails with "Inappropriate ioctl for device"), so Port falls back to this: the device
' is opened through the C library, put in raw mode (cfmakeraw: bytes as they come, no echo), and
' read after poll, so that a read waits at most a short time and the port can be closed.
' Linux only; line speed, parity and stop bits mean nothing on such a device and are not set.

Imports System.Runtime.InteropServices

Namespace OpenNETCF.IO.Serial

    Friend NotInheritable Class TerminalDevice
        Implements IDisposable

        Private Const O_RDWR As Integer = 2
        Private Const O_NOCTTY As Integer = &H100
        Private Const TCSANOW As Integer = 0
        Private Const POLLIN As Short = &H1
        Private Const POLLERR As Short = &H8
        Private Const POLLHUP As Short = &H10
        Private Const POLLNVAL As Short = &H20
        ' Larger than struct termios on any Linux (60 bytes on x86-64 and ARM).
        Private Const TERMIOS_SIZE As Integer = 256

        <StructLayout(LayoutKind.Sequential)> _
        Private Structure PollFd
            Public fd As Integer
            Public events As Short
            Public revents As Short
        End Structure

        <DllImport("libc", EntryPoint:="open", SetLastError:=True)> _
        Private Shared Function sys_open(ByVal szPath As String, ByVal nFlags As Integer) As Integer
        End Function

        <DllImport("libc", EntryPoint:="close", SetLastError:=True)> _
        Private Shared Function sys_close(ByVal fd As Integer) As Integer
        End Function

        <DllImport("libc", EntryPoint:="isatty", SetLastError:=True)> _
        Private Shared Function sys_isatty(ByVal fd As Integer) As Integer
        End Function

        <DllImport("libc", EntryPoint:="tcgetattr", SetLastError:=True)> _
        Private Shared Function sys_tcgetattr(ByVal fd As Integer, ByVal abTermios() As Byte) As Integer
        End Function

        <DllImport("libc", EntryPoint:="cfmakeraw")> _
        Private Shared Sub sys_cfmakeraw(ByVal abTermios() As Byte)
        End Sub

        <DllImport("libc", EntryPoint:="tcsetattr", SetLastError:=True)> _
        Private Shared Function sys_tcsetattr(ByVal fd As Integer, ByVal nActions As Integer, ByVal abTermios() As Byte) As Integer
        End Function

        <DllImport("libc", EntryPoint:="poll", SetLastError:=True)> _
        Private Shared Function sys_poll(ByRef pfd As PollFd, ByVal nCount As UIntPtr, ByVal nTimeoutMs As Integer) As Integer
        End Function

        <DllImport("libc", EntryPoint:="read", SetLastError:=True)> _
        Private Shared Function sys_read(ByVal fd As Integer, ByVal abBuffer() As Byte, ByVal nCount As UIntPtr) As IntPtr
        End Function

        Private mfd As Integer

        Private Sub New(ByVal fd As Integer)
            mfd = fd
        End Sub

        ''' <summary>
        ''' Opens szDevice in raw mode; throws IOException when it cannot be opened or is no
        ''' terminal.
        ''' </summary>
        Public Shared Function Open(ByVal szDevice As String) As TerminalDevice
            Dim fd As Integer = sys_open(szDevice, O_RDWR Or O_NOCTTY)
            If fd < 0 Then Throw New Global.System.IO.IOException(szDevice & ": cannot open (errno " & Marshal.GetLastWin32Error() & ")")

            Dim abTermios(TERMIOS_SIZE - 1) As Byte
            If sys_isatty(fd) <> 1 OrElse sys_tcgetattr(fd, abTermios) <> 0 Then
                sys_close(fd)
                Throw New Global.System.IO.IOException(szDevice & ": not a terminal")
            End If
            sys_cfmakeraw(abTermios)
            If sys_tcsetattr(fd, TCSANOW, abTermios) <> 0 Then
                Dim nError As Integer = Marshal.GetLastWin32Error()
                sys_close(fd)
                Throw New Global.System.IO.IOException(szDevice & ": cannot set raw mode (errno " & nError & ")")
            End If
            Return New TerminalDevice(fd)
        End Function

        Public ReadOnly Property IsOpen() As Boolean
            Get
                Return mfd >= 0
            End Get
        End Property

        ''' <summary>
        ''' Waits up to nTimeoutMs for data and reads what is there into abBuffer: the number of
        ''' bytes read, 0 when none came (also while the other end of a pseudo-terminal is shut).
        ''' </summary>
        Public Function Read(ByVal abBuffer() As Byte, ByVal nTimeoutMs As Integer) As Integer
            Dim fd As Integer = mfd
            If fd < 0 Then Throw New ObjectDisposedException("TerminalDevice")

            Dim pfd As New PollFd()
            pfd.fd = fd
            pfd.events = POLLIN
            Dim nReady As Integer = sys_poll(pfd, New UIntPtr(1UI), nTimeoutMs)
            If nReady <= 0 Then Return 0
            If (pfd.revents And POLLNVAL) <> 0 Then Throw New ObjectDisposedException("TerminalDevice")
            If (pfd.revents And POLLIN) = 0 Then
                ' Hung up or in error (no other end yet): nothing to read; wait before trying again.
                If (pfd.revents And (POLLHUP Or POLLERR)) <> 0 Then Threading.Thread.Sleep(nTimeoutMs)
                Return 0
            End If

            Dim nRead As Long = sys_read(fd, abBuffer, New UIntPtr(CUInt(abBuffer.Length))).ToInt64()
            If nRead < 0 Then
                Threading.Thread.Sleep(nTimeoutMs)
                Return 0
            End If
            Return CInt(nRead)
        End Function

        Public Sub Close()
            Dim fd As Integer = mfd
            mfd = -1
            If fd >= 0 Then sys_close(fd)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.Close()
        End Sub

    End Class

End Namespace
