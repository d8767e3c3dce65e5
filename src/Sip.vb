' Shows, hides and positions the Windows CE soft input panel through coredll.dll calls, and reads
' or writes its DragStyle value in the registry. Visible returns the last value set rather than
' asking the system, so it falls out of step if the panel is shown or hidden elsewhere.
' SetPosition reads the current panel info, changes only its vertical extent and writes it back.
Option Strict On
Imports System.Runtime.InteropServices

'****************************************************************************
'*** Class Name:     Class Sip
'*** Scope:          Allows programmatic showing or hiding of the SIP.
'****************************************************************************
Public Class Sip
    Private pvtVisible As Boolean = False

    <DllImport("coredll.dll", EntryPoint:="SipShowIM")> _
    Private Shared Function SipShowIM(ByVal i As SIPStatus) As Integer
    End Function

    <DllImport("coredll.dll", EntryPoint:="SipSetInfo")> _
    Private Shared Function SipSetInfo(ByRef pSipInfo As SIPINFO) As Boolean
    End Function

    <DllImport("coredll.dll", EntryPoint:="SipGetInfo")> _
    Private Shared Function SipGetInfo(ByRef pSipInfo As SIPINFO) As Boolean
    End Function

    Private Shared Sub Show()
        SipShowIM(SIPStatus.SIPF_ON)
    End Sub

    Private Shared Sub Hide()
        SipShowIM(SIPStatus.SIPF_OFF)
    End Sub

    Public Sub SetPosition(ByVal top As Integer)
        Dim info As SIPINFO
        Dim result As Boolean = True
        ' cbSize must be filled in before SipGetInfo so the native call knows the structure size.
        info.cbSize = Marshal.SizeOf(GetType(SIPINFO))
        result = SipGetInfo(info)
        info.rcSipRect.top = top
        ' The height is fixed at 80: a top of 200 gives a rectangle from 200 to 280, with left and
        ' right kept from SipGetInfo.
        info.rcSipRect.bottom = top + 80
        result = SipSetInfo(info)
    End Sub

    Public Property Visible() As Boolean
        Get
            Return pvtVisible
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                SipShowIM(SIPStatus.SIPF_ON)
            Else
                SipShowIM(SIPStatus.SIPF_OFF)
            End If
            pvtVisible = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes dragStyle as a DWORD to DragStyle under HKCU\ControlPanel\SIP. Failures such as a
    ''' missing key are passed to cErrorHandler.ApplicationErrorHandler with the class and method
    ''' names instead of being thrown.
    ''' </summary>
    Public Sub SipDraggable(ByVal dragStyle As Integer)
        Try
            Dim key As OpenNETCF.Win32.RegistryKey = OpenNETCF.Win32.Registry.CurrentUser.OpenSubKey("ControlPanel\SIP", True)
            Dim style As Integer = CInt(key.GetValue("DragStyle"))
            style = dragStyle
            key.SetValue("DragStyle", style, OpenNETCF.Win32.RegistryValueKind.DWord)
            key.Close()
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("Sip", "SipDraggable", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the value is absent or the read fails, because style keeps its default after
    ''' the error is reported.
    ''' </summary>
    Public Function GetSipDragStyle() As Integer
        Dim style As Integer
        Try
            Dim key As OpenNETCF.Win32.RegistryKey = OpenNETCF.Win32.Registry.CurrentUser.OpenSubKey("ControlPanel\SIP", True)
            style = CInt(key.GetValue("DragStyle"))
            key.Close()
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("Sip", "GetSipDragStyle", ex.Message, True)
        End Try
        Return style
    End Function

    Private Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

    ''' <summary>
    ''' Field order and sizes follow the native SIPINFO layout that SipGetInfo and SipSetInfo
    ''' marshal, so fields must not be reordered.
    ''' </summary>
    Private Structure SIPINFO
        Public cbSize As Integer
        Public fdwFlags As Integer
        Public rcVisibleDesktop As RECT
        Public rcSipRect As RECT
        Public dwImDataSize As Integer
        Public pvImData As Integer
    End Structure

    Private Enum SIPStatus As Integer
        SIPF_OFF = 0
        SIPF_ON = 1
    End Enum

End Class
