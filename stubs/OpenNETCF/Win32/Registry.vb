' Stands in for OpenNETCF.Win32.Registry, RegistryKey and RegistryValueKind (the device registry
' in OpenNETCF), over Microsoft.Win32's registry; under Mono that is Mono's file-backed registry.
' A read-only OpenSubKey gives Nothing for a key that does not exist, as Microsoft.Win32 does; a
' writable one makes it, since the device keys that the program writes (nls, Time,
' SOFTWARE\Microsoft\Clock, ControlPanel\SIP) always exist on a device.
' Only the members that DeviceDateTime.vb and Sip.vb use are here.

Namespace OpenNETCF.Win32

    ''' <summary>
    ''' Kinds of registry value, with the same numbers as Microsoft.Win32.RegistryValueKind.
    ''' </summary>
    Public Enum RegistryValueKind
        Binary = 3
        DWord = 4
    End Enum

    Public NotInheritable Class Registry

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property LocalMachine() As RegistryKey
            Get
                Return New RegistryKey(Global.Microsoft.Win32.Registry.LocalMachine)
            End Get
        End Property

        Public Shared ReadOnly Property CurrentUser() As RegistryKey
            Get
                Return New RegistryKey(Global.Microsoft.Win32.Registry.CurrentUser)
            End Get
        End Property

    End Class

    Public NotInheritable Class RegistryKey

        Private ReadOnly mobjKey As Global.Microsoft.Win32.RegistryKey

        Friend Sub New(ByVal objKey As Global.Microsoft.Win32.RegistryKey)
            mobjKey = objKey
        End Sub

        ''' <summary>
        ''' The sub key, opened (and made if missing) for writing when bWritable; otherwise Nothing
        ''' when it does not exist.
        ''' </summary>
        Public Function OpenSubKey(ByVal szName As String, ByVal bWritable As Boolean) As RegistryKey
            Dim objSubKey As Global.Microsoft.Win32.RegistryKey
            If bWritable Then
                objSubKey = mobjKey.CreateSubKey(szName)
            Else
                objSubKey = mobjKey.OpenSubKey(szName, False)
            End If
            If objSubKey Is Nothing Then Return Nothing
            Return New RegistryKey(objSubKey)
        End Function

        ''' <summary>
        ''' The value, or Nothing when there is none by that name.
        ''' </summary>
        Public Function GetValue(ByVal szName As String) As Object
            Return mobjKey.GetValue(szName)
        End Function

        Public Sub SetValue(ByVal szName As String, ByVal objValue As Object, ByVal eKind As RegistryValueKind)
            mobjKey.SetValue(szName, objValue, CType(CInt(eKind), Global.Microsoft.Win32.RegistryValueKind))
        End Sub

        Public Sub Close()
            mobjKey.Close()
        End Sub

    End Class

End Namespace
