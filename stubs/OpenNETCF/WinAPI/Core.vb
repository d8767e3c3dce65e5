' Stands in for OpenNETCF.WinAPI.Core (the device's volume, sound and clock calls of OpenNETCF).
' A device stand-in that changes nothing on the machine: the volume is kept in this process only
' (GetVolume gives back what SetVolume was given; full volume at the start), PlaySound plays
' nothing, and SetLocalDateTime leaves the machine's clock as it is.
' Only the members that MainMenu.vb, RadSqlHelper.vb and RFIDLocations.TransactionsAndQueries.vb use are here.

Namespace OpenNETCF.WinAPI

    Public Class Core

        ''' <summary>
        ''' How PlaySound plays; the program only passes the default (Sync).
        ''' </summary>
        <Flags()> _
        Public Enum SoundFlags
            Sync = 0
        End Enum

        Private Shared mnVolume As UInteger = &HFFFFFFFFUI

        ''' <summary>
        ''' The wave volume last set (both channels in one value, as the device keeps it).
        ''' </summary>
        Public Function GetVolume() As UInteger
            Return mnVolume
        End Function

        Public Sub SetVolume(ByVal nVolume As UInteger)
            mnVolume = nVolume
        End Sub

        ''' <summary>
        ''' Stand-in: plays nothing.
        ''' </summary>
        Public Shared Sub PlaySound(ByVal szSound As String, ByVal hModule As IntPtr, ByVal eFlags As SoundFlags)
        End Sub

        ''' <summary>
        ''' Stand-in: leaves the machine's clock as it is.
        ''' </summary>
        Public Shared Sub SetLocalDateTime(ByVal dtLocal As DateTime)
        End Sub

    End Class

End Namespace
