' Relays messages between modules: a caller hands SendMessage a message class, a message type and
' an untyped argument, and it raises evtSendMessage so that each subscribed handler gets those
' same three values.
Option Explicit On

''' <summary>
''' cObjectEvents
''' Stores cross module communication events
''' </summary>
Public Class cObjectEvents

#Region "Enumerations"
    Public Enum eMessageClass
        RFSend
        RFAvailable
        UserMessagePrompt
        AutoCheckForUserMessages
        RFSignalStrengthLow
        RFSignalStrengthGood
    End Enum
    Public Enum eMessageType
        Completed
        Updated
        Added
        Edited
        ErrorHasOccured
        Sent
        Skip
    End Enum
#End Region

#Region "Public Event GUI Support"
    Public Event evtSendMessage(ByVal MessageClass As eMessageClass, ByVal MessageType As eMessageType, ByVal args As Object)
#End Region

  

    Public Sub SendMessage(ByVal MessageClass As eMessageClass, ByVal MessageType As eMessageType, ByVal args As Object)
        ' RaiseEvent does nothing when no handler is attached, so a message sent with no listeners
        ' neither fails nor is kept.
        RaiseEvent evtSendMessage(MessageClass, MessageType, args)
    End Sub


End Class
