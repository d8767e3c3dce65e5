''' <summary>
''' A list view row for one user message. The Type and Body setters each append a sub-item, so
''' setting Type and then Body fills the Type and Message columns in that order. The other
''' properties only store their values, and the row's Text is not set here.
''' </summary>
Public Class UserMessage

    Inherits System.Windows.Forms.ListViewItem

    Public Enum eMessageType
        MSG = 0
        INS = 1
        ORD = 2
    End Enum

    Dim mType As UserMessage.eMessageType
    Dim mnID As Integer
    Dim mszSubject As String
    Dim mszCreated As String
    Dim mszAcknowledged As String
    Dim mszBody As String
    Dim mszVesselName As String

    ''' <summary>
    ''' Each set appends a new sub-item (e.g. INS adds "INS"), so setting Type twice adds two Type
    ''' cells instead of replacing one.
    ''' </summary>
    Public Overloads Property [Type]() As UserMessage.eMessageType
        Get
            Return mType
        End Get
        Set(ByVal Value As UserMessage.eMessageType)
            mType = Value
            Dim vszType As String
            Select Case Value
                Case eMessageType.INS
                    vszType = "INS"
                Case eMessageType.MSG
                    vszType = "MSG"

                Case eMessageType.ORD
                    vszType = "ORD"
            End Select
            SubItems.Add(vszType)

        End Set
    End Property
    Public Overloads Property [ID]() As Integer
        Get
            Return mnID
        End Get
        Set(ByVal Value As Integer)
            mnID = Value
        End Set
    End Property
    ''' <summary>
    ''' Typed as Object but stored in a String field, so any value assigned is converted to a
    ''' string.
    ''' </summary>
    Public Overloads Property Subject() As Object
        Get
            Return mszSubject
        End Get
        Set(ByVal Value As Object)
            mszSubject = Value
        End Set
    End Property
    Public Overloads Property Created() As String
        Get
            Return mszCreated
        End Get
        Set(ByVal Value As String)
            mszCreated = Value
        End Set
    End Property
    Public Overloads Property Acknowledged() As String
        Get
            Return mszAcknowledged
        End Get
        Set(ByVal Value As String)
            mszAcknowledged = Value
        End Set
    End Property
    Public Overloads Property VesselName() As String
        Get
            Return mszVesselName
        End Get
        Set(ByVal Value As String)
            mszVesselName = Value
        End Set
    End Property
    Public Overloads Property Body() As String
        Get
            Return mszBody
        End Get
        Set(ByVal Value As String)
            mszBody = Value
            ' Like Type, every assignment appends another sub-item rather than updating the
            ' existing Message cell.
            SubItems.Add(Value.ToString())
        End Set
    End Property
    ''' <summary>
    ''' Returns the subject, so code that shows the object through ToString sees the subject rather
    ''' than the list item's Text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mszSubject

    End Function
End Class
