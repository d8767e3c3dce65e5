Imports System.Runtime.InteropServices

Public Class WarmBoot

    ' Declare the constant for the SetSystemPowerState API call
    Const POWER_STATE_RESET As Integer = &H800000
    Const POWER_STATE_SUSPEND As Integer = &H200000

    '  Declare the API function call for Windows Mobile devices
    <DllImport("coredll.dll", EntryPoint:="SetSystemPowerState")> _
    Private Shared Function SetSystemPowerState(ByVal psState As String, ByVal StateFlags As Integer, _
        ByVal Options As Integer) As Integer
    End Function

    '  Declare the API function call for Windows CE devices
    Private Declare Function KernelIoControl Lib "coredll.dll" _
        (ByVal dwIoControlCode As Integer, ByVal lpInBuf As IntPtr, _
        ByVal nInBufSize As Integer, ByVal lpOutBuf As IntPtr, _
        ByVal nOutBufSize As Integer, ByRef lpBytesReturned As Integer) As Integer

    Public Sub WarmBootWindowsMobileDevice()

        ' Warm Boot the Windows Mobile device
        Call SetSystemPowerState(Nothing, POWER_STATE_RESET, 0)

    End Sub

    Public Sub SuspendDevice()

        ' Suspend the Windows Mobile device
        Call SetSystemPowerState(Nothing, POWER_STATE_SUSPEND, 0)

    End Sub

    '  CTL_CODE accepts the device type, the function, the method, and
    '  the access type as parameters, and builds a control code from them.
    ' <type, function, method, access>
    Private Function CTL_CODE(ByVal DeviceType As Integer, ByVal [Func] As Integer, _
        ByVal Method As Integer, ByVal Access As Integer) As Integer

        ' Return the control code
        Return (DeviceType << 16) Or (Access << 14) Or ([Func] << 2) Or Method

    End Function

    Public Function WarmBootWindowsCEDevice() As Integer

        Dim lpBytesReturned As Integer = 0
        ' The HAL reboot code is (&H101 << 16) Or (&HF << 2), which is &H0101003C, with method and
        ' access both zero.
        Dim IOCTL_HAL_REBOOT As Integer = CTL_CODE(&H101, &HF, &H0, &H0)

        ' No input or output buffers are passed, so both sizes are zero. The raw KernelIoControl
        ' result goes back to the caller, where nonzero means success.
        Return KernelIoControl(IOCTL_HAL_REBOOT, IntPtr.Zero, 0, IntPtr.Zero, 0, lpBytesReturned)

    End Function

End Class
