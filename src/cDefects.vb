''' <summary>
''' Defect data structuring class
''' </summary>
Public Class cDefects

#Region "Public Methods"
    ''' <summary>
    ''' Off by default, so a plain defect list shows only the description.
    ''' </summary>
    Private mbUseCodeInToString As Boolean = False
    ''' <summary>
    ''' Write-only. When True, ToString puts the code first, so code "D1" with description "Torn"
    ''' shows as "D1 Torn".
    ''' </summary>
    Public WriteOnly Property UseAsDefectGroup() As Boolean
        Set(ByVal Value As Boolean)
            mbUseCodeInToString = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        If mbUseCodeInToString Then
            ' A code left as Nothing joins as an empty string, which leaves a leading space.
            Return DefectCode & " " & DefectDescription
        Else
            Return DefectDescription
        End If
    End Function

#End Region


#Region "Public Properties"

    Private mszDefectCode As String
    ''' <summary>
    ''' stores the value of the defect code
    ''' </summary>
    ''' <value>defect code string</value>
    ''' <returns>defect code</returns>
    Public Property DefectCode() As String
        Get
            Return mszDefectCode
        End Get
        Set(ByVal Value As String)
            mszDefectCode = Value
        End Set
    End Property

    Private mszDefectDescription As String
    ''' <summary>
    ''' stores the value of the defect description
    ''' </summary>
    ''' <value>defect description string</value>
    ''' <returns>defect description</returns>
    Public Property DefectDescription() As String
        Get
            Return mszDefectDescription
        End Get
        Set(ByVal Value As String)
            mszDefectDescription = Value
        End Set
    End Property

#End Region

End Class
