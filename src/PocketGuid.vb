''' <summary>
''' New GUIDs for ConditionChecking's send; the framework's own generator does the work.
''' </summary>
Public Class PocketGuid

    Public Shared Function NewGuid() As Guid
        Return Guid.NewGuid()
    End Function

End Class
