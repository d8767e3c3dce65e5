''' <summary>
''' This is an item object that can be populated with settings for use on the RF unit.
''' THe client then presents these settings to the user for selection at login before
''' Putting the unit into bin receipt mode
''' </summary>
''' <remarks></remarks>
Public Class NSSBinReceiptSettings


    ''' <summary>
    ''' Each field backs one property; SaveRecord and pvteImportNameValueCollection map the fields
    ''' to the setting names used in the config file.
    ''' </summary>
    Private mszTruckCo As String
    Private mszBinType As String
    Private mszTargetLocation As String
    Private mszNSSType As String
    Private mszTruckCoPrefix As String
    Private mszBinLocationPrefix As String
    Private mszNSSTypePrefix As String
    Private mszBinTypePrefix As String
    Private mbUseInBatchMode As Boolean

    Public Property TruckCo() As String
        Get
            Return mszTruckCo
        End Get
        Set(ByVal Value As String)
            mszTruckCo = Value
        End Set
    End Property

    Public Property BinType() As String
        Get
            Return mszBinType
        End Get
        Set(ByVal Value As String)
            mszBinType = Value
        End Set
    End Property

    Public Property TargetLocation() As String
        Get
            Return mszTargetLocation
        End Get
        Set(ByVal Value As String)
            mszTargetLocation = Value
        End Set
    End Property

    Public Property NSSType() As String
        Get
            Return mszNSSType
        End Get
        Set(ByVal Value As String)
            mszNSSType = Value
        End Set
    End Property

    Public Property TruckCoPrefix() As String
        Get
            Return mszTruckCoPrefix
        End Get
        Set(ByVal Value As String)
            mszTruckCoPrefix = Value
        End Set
    End Property

    Public Property NSSTypePrefix() As String
        Get
            Return mszNSSTypePrefix
        End Get
        Set(ByVal Value As String)
            mszNSSTypePrefix = Value
        End Set
    End Property

    Public Property BinTypePrefix() As String
        Get
            Return mszBinTypePrefix
        End Get
        Set(ByVal Value As String)
            mszBinTypePrefix = Value
        End Set
    End Property

    Public Property BinLocationPrefix() As String
        Get
            Return mszBinLocationPrefix
        End Get
        Set(ByVal Value As String)
            mszBinLocationPrefix = Value
        End Set
    End Property


    Public Property UseInBatchMode() As Boolean
        Get
            Return mbUseInBatchMode
        End Get
        Set(ByVal Value As Boolean)
            mbUseInBatchMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds an appsettings root with one add element per setting, where the Name attribute holds
    ''' the key and the Value attribute holds the EncodeString result, then writes
    ''' NSSBinReceiptSettings.config into the szPath directory. It returns True only after the save;
    ''' if encoding fails or an exception occurs, nothing is written and the function ends with its
    ''' default result of False.
    ''' </summary>
    Public Function SaveRecord(ByVal szPath As String, ByRef szErrorMessage As String) As Boolean
        '---------------------------------------------------------
        ' Proc : SaveRecord
        ' Date : 10/07/2006
        ' Desc : Persist data to XML file
        ' Created : 10/07/2006
        '  
        ' Notes :
        ' Calls :
        '
        ' Change history
        ' Date     : Change
        '
        '---------------------------------------------------------
        Dim objDocument As System.Xml.XmlDocument
        Dim objRootElement As System.Xml.XmlElement
        Dim objChildElement As System.Xml.XmlElement
        Dim objAttribute As System.Xml.XmlAttribute
        Dim objNameValue As System.Collections.Specialized.NameValueCollection
        Dim szValue As String

        Dim szKey As String

        Try
            objDocument = New System.Xml.XmlDocument
            objRootElement = objDocument.CreateElement("appsettings")

            ' These key names must match the Case labels in pvteImportNameValueCollection; a key
            ' with no matching Case is saved but ignored on load.
            objNameValue = New System.Collections.Specialized.NameValueCollection
            'Add items to the collection
            With objNameValue
                .Add("DefaultTruckCompany", Me.TruckCo)
                .Add("DefaultBinType", Me.BinType)
                .Add("DefaultTargetLocation", Me.TargetLocation)
                .Add("DefaultNSStype", Me.NSSType)
                .Add("TruckCoPrefix", Me.TruckCoPrefix)
                .Add("BinLocationPrefix", Me.BinLocationPrefix)
                .Add("NSSTypePrefix", Me.NSSTypePrefix)
                ' CStr of a Boolean gives "True" or "False", which CBool reads back on load.
                .Add("UseInBatchMode", CStr(Me.UseInBatchMode))
            End With



            ' The keys are enumerated in the order they were added, so the file lists the settings
            ' in the order of the Add calls above.
            For Each szKey In objNameValue.Keys
                With objDocument
                    objChildElement = .CreateElement("add")
                    objAttribute = .CreateAttribute("Name")
                    objAttribute.Value = szKey
                    objChildElement.Attributes.Append(objAttribute)


                    objAttribute = .CreateAttribute("Value")
                    'Obfuscate
                    If EncodeString(objNameValue.GetValues(szKey)(0), szValue) = False Then Exit Try

                    objAttribute.Value = szValue
                    objChildElement.Attributes.Append(objAttribute)

                    'Add element to XmlDocument
                    objRootElement.AppendChild(objChildElement)

                End With
            Next
            objDocument.AppendChild(objRootElement)

            ' The file name is fixed and matches the one OpenRecord loads; an existing file is
            ' overwritten.
            objDocument.Save(szPath & "\NSSBinReceiptSettings.config")
            Return True

        Catch ex As Exception
            'Error handling
            cErrorHandler.ApplicationErrorHandler("cSettings", "pvteExportNameValueCollection", ex.Message, True)

        End Try

    End Function


    ''' <summary>
    ''' Walks every child of the root, decodes its Value attribute and assigns it to the property
    ''' named by its Name attribute. Names without a Case are ignored, and settings absent from the
    ''' file keep their current values. It returns True once every child has been read.
    ''' </summary>
    Private Function pvteImportNameValueCollection(ByRef objDocument As System.Xml.XmlDocument) As Boolean

        'Convert XmlDocument to NameValueCollection
        '----------------------------------------------------------
        ' Notes : This is the other way round
        '
        '----------------------------------------------------------
        Dim objChildElement As System.Xml.XmlElement
        Dim objChildNode As System.Xml.XmlNode
        Dim szChildName As String
        Dim szValue As String

        Try
            For Each objChildNode In objDocument.DocumentElement.ChildNodes
                ' A child that is not an element, such as an XML comment, makes this cast throw;
                ' the Catch then logs the error and the result is False.
                objChildElement = CType(objChildNode, System.Xml.XmlElement)

                'De obfuscate
                If DecodeString(objChildElement.GetAttribute("Value"), szValue) = False Then Exit Try

                szChildName = objChildElement.GetAttribute("Name")

                Select Case szChildName
                    Case "DefaultTruckCompany" : Me.TruckCo = szValue
                    Case "DefaultBinType" : Me.BinType = szValue
                    Case "DefaultTargetLocation" : Me.TargetLocation = szValue
                    Case "DefaultNSStype" : Me.NSSType = szValue
                    Case "TruckCoPrefix" : Me.TruckCoPrefix = szValue
                    Case "BinLocationPrefix" : Me.BinLocationPrefix = szValue
                    Case "NSSTypePrefix" : Me.NSSTypePrefix = szValue
                    ' CBool throws on text that is not a Boolean form, which also ends in the
                    ' Catch with a False result.
                    Case "UseInBatchMode" : Me.UseInBatchMode = CBool(szValue)
                End Select

            Next
            Return True
        Catch ex As Exception
            'Log error
            cErrorHandler.ApplicationErrorHandler("cLocationSettings", "pvteImportNameValueCollection", ex.Message, True)
        End Try
    End Function


    ''' <summary>
    ''' Loads NSSBinReceiptSettings.config from the szPath directory into this object's properties.
    ''' It returns True when the file was read, and also when the file is missing; in that case
    ''' szErrorMessage is "FileNotFound" and the properties are left unchanged. A parse or decode
    ''' failure returns False.
    ''' </summary>
    Public Function OpenRecord(ByVal szPath As String, ByRef szErrorMessage As String) As Boolean
        Try
            Dim objNameValue As New System.Collections.Specialized.NameValueCollection

            Dim objDocument As New System.Xml.XmlDocument
            ' With no resolver, Load does not fetch external resources such as referenced DTDs.
            objDocument.XmlResolver = Nothing
            objDocument.Load(szPath & "\NSSBinReceiptSettings.config")
            'XML document to namevalue collection
            If pvteImportNameValueCollection(objDocument) = False Then Exit Try
            Return True

        Catch ex As System.IO.FileNotFoundException
            'No config file exists, continue to load page from errorHandler
            'populate record with sensible defaults
            cErrorHandler.ApplicationErrorHandler("cSettings", "New", ex.Message, False)
            'Populate a record with some sensible defaults
            szErrorMessage = "FileNotFound"
            Return True

        Catch ex As Exception
            'Log error
            cErrorHandler.ApplicationErrorHandler("cSettings", "New", ex.Message, True)
        End Try
    End Function


End Class
