' Holds the bin receipt defaults and switches in memory and stores them as one XML file,
' BinReceiptSettings.config, in a folder the caller chooses. SaveRecord gathers every property
' into a NameValueCollection under fixed key names. It encodes each value with
' BeginEnd.EncodeString and writes one add element per key under an appsettings root. OpenRecord
' loads that file and passes the document to pvteImportNameValueCollection, which decodes each
' Value attribute and sends it to the property that matches its Name attribute. The key names in
' SaveRecord and in the import chain must stay identical, or a setting saves but never reads back.
Imports System.Xml
Imports System.Collections.Specialized

Public Class cGarnevikBinReceiptSettings

    ''' <summary>
    ''' Each property below only stores and returns its backing field, with no checks; values are
    ''' converted only on save (CStr) and on load (CBool, CInt).
    ''' </summary>
    Private mszTruckCo As String
    Public Property TruckCo() As String
        Set(ByVal Value As String)
            mszTruckCo = Value
        End Set
        Get
            TruckCo = mszTruckCo
        End Get
    End Property


    Private mszPickCo As String
    Public Property PickCo() As String
        Set(ByVal Value As String)
            mszPickCo = Value
        End Set
        Get
            PickCo = mszPickCo
        End Get
    End Property

    Private mszBinType As String
    Public Property BinType() As String
        Set(ByVal Value As String)
            mszBinType = Value
        End Set
        Get
            BinType = mszBinType
        End Get
    End Property

    Private mszTargetLocation As String
    Public Property TargetLocation() As String
        Set(ByVal Value As String)
            mszTargetLocation = Value
        End Set
        Get
            TargetLocation = mszTargetLocation
        End Get
    End Property

    ''' <summary>
    ''' Booleans are written as CStr text, "True" or "False", and read back with CBool, so a
    ''' hand-edited value such as "yes" makes the import fail and return False.
    ''' </summary>
    Private mbEnableLogging As Boolean
    Public Property EnableLogging() As Boolean
        Set(ByVal Value As Boolean)
            mbEnableLogging = Value
        End Set
        Get
            EnableLogging = mbEnableLogging
        End Get
    End Property

    Private mbUseAimer As Boolean
    Public Property UseAimer() As Boolean
        Set(ByVal Value As Boolean)
            mbUseAimer = Value
        End Set
        Get
            UseAimer = mbUseAimer
        End Get
    End Property

    ''' <summary>
    ''' Saved as decimal text and parsed with CInt on load; for example 250 is written as "250" and
    ''' read back as 250.
    ''' </summary>
    Private mlAimTime As Integer
    Public Property AimTime() As Integer
        Set(ByVal Value As Integer)
            mlAimTime = Value
        End Set
        Get
            AimTime = mlAimTime
        End Get
    End Property

    Private mszDocketNoPrefix As String
    Public Property DocketNoPrefix() As String

        Set(ByVal Value As String)
            mszDocketNoPrefix = Value
        End Set
        Get
            DocketNoPrefix = mszDocketNoPrefix
        End Get
    End Property


    Private mszTruckCoPrefix As String
    Public Property TruckCoPrefix() As String

        Set(ByVal Value As String)
            mszTruckCoPrefix = Value
        End Set
        Get
            TruckCoPrefix = mszTruckCoPrefix
        End Get
    End Property

    Private mszPickGangPrefix As String
    Public Property PickGangPrefix() As String

        Set(ByVal Value As String)
            mszPickGangPrefix = Value
        End Set
        Get
            PickGangPrefix = mszPickGangPrefix
        End Get
    End Property

    Private mszBinLocationPrefix As String
    Public Property BinLocationPrefix() As String

        Set(ByVal Value As String)
            mszBinLocationPrefix = Value
        End Set
        Get
            BinLocationPrefix = mszBinLocationPrefix
        End Get
    End Property

    Private mszBinNoPrefix As String
    Public Property BinNoPrefix() As String

        Set(ByVal Value As String)
            mszBinNoPrefix = Value
        End Set
        Get
            BinNoPrefix = mszBinNoPrefix
        End Get
    End Property

    Private mbUseInBatchMode As Boolean
    Public Property UseInBatchMode() As Boolean

        Set(ByVal Value As Boolean)
            mbUseInBatchMode = Value
        End Set
        Get
            UseInBatchMode = mbUseInBatchMode
        End Get
    End Property


    Private mbUseTruckNo As Boolean
    Public Property UseTruckNo() As Boolean

        Set(ByVal Value As Boolean)
            mbUseTruckNo = Value
        End Set
        Get
            UseTruckNo = mbUseTruckNo
        End Get
    End Property


    Private mbUseFruitTemp As Boolean
    Public Property UseFruitTemp() As Boolean

        Set(ByVal Value As Boolean)
            mbUseFruitTemp = Value
        End Set
        Get
            UseFruitTemp = mbUseFruitTemp
        End Get
    End Property


    Private mbUseBinPickDate As Boolean
    Public Property UseBinPickDate() As Boolean

        Set(ByVal Value As Boolean)
            mbUseBinPickDate = Value
        End Set
        Get
            UseBinPickDate = mbUseBinPickDate
        End Get
    End Property

    ' Save the record (we only have one)
    Public Function SaveRecord(ByVal szPath As String, ByRef szErrorMessage As String) As Boolean
        ' Returns False unless execution reaches the end: an encode failure or any exception
        ' leaves the default False, and szErrorMessage is never assigned here.
        Try

            Dim szEncoded As String
            Dim objDocument As XmlDocument
            Dim objConfigsElement As XmlElement
            Dim objNewAttribute As XmlAttribute

            ' Setup the document
            objDocument = New XmlDocument
            ' The root element name is written but never checked on load, which walks the children
            ' of whatever the document element is.
            objConfigsElement = objDocument.CreateElement("appsettings")

            ' Each key is added once, so every key maps to exactly one value; these names must
            ' match the ones pvteImportNameValueCollection tests for.
            Dim objAppSettings As New NameValueCollection

            objAppSettings.Add("DefaultTruckCompany", Me.TruckCo)
            objAppSettings.Add("DefaultPickCompany", Me.PickCo)
            objAppSettings.Add("DefaultBinType", Me.BinType)
            objAppSettings.Add("DefaultTargetLocation", Me.TargetLocation)
            objAppSettings.Add("EnableLogging", CStr(Me.EnableLogging))
            objAppSettings.Add("UseAimer", CStr(Me.UseAimer))
            objAppSettings.Add("AimTime", CStr(Me.AimTime))
            objAppSettings.Add("DocketNoPrefix", Me.DocketNoPrefix)
            objAppSettings.Add("TruckCoPrefix", Me.TruckCoPrefix)
            objAppSettings.Add("PickGangPrefix", Me.PickGangPrefix)
            objAppSettings.Add("BinLocationPrefix", Me.BinLocationPrefix)
            objAppSettings.Add("BinNoPrefix", Me.BinNoPrefix)
            objAppSettings.Add("UseInBatchMode", CStr(Me.UseInBatchMode))
            objAppSettings.Add("UseTruckNo", CStr(Me.UseTruckNo))
            objAppSettings.Add("UseFruitTemp", CStr(Me.UseFruitTemp))
            objAppSettings.Add("UseBinPickDate", CStr(Me.UseBinPickDate))

            ' Loop through each pair 
            For Each szKey As String In objAppSettings.Keys
                ' Each setting becomes an add element with a Name attribute holding the key and a
                ' Value attribute holding the encoded text.
                Dim objValue As XmlElement
                ' Create a new value
                objValue = objDocument.CreateElement("add")
                ' Create a new attribute with the name
                objNewAttribute = objDocument.CreateAttribute("Name")
                objNewAttribute.Value = szKey
                objValue.Attributes.Append(objNewAttribute)
                'create a new attribute with the value
                objNewAttribute = objDocument.CreateAttribute("Value")
                Dim vArray() As String
                ' GetValues returns the key's values as an array; with one value per key, element
                ' zero is the whole setting.
                vArray = objAppSettings.GetValues(szKey)
                ' If encoding fails the function leaves before Save and returns False, so the file
                ' on disk keeps its previous contents.
                If BeginEnd.EncodeString(vArray(0), szEncoded) = False Then
                    Exit Function
                End If
                objNewAttribute.Value = szEncoded
                objValue.Attributes.Append(objNewAttribute)
                ' New set the value and append
                objConfigsElement.AppendChild(objValue)
            Next
            ' append the tree
            objDocument.AppendChild(objConfigsElement)
            ' The file name is joined to the folder with a single backslash, so a folder given as
            ' Data yields Data\BinReceiptSettings.config; Save replaces any existing file.
            objDocument.Save(szPath & "\BinReceiptSettings.config")

            SaveRecord = True

        Catch ex As Exception
            ' Errors are reported through cErrorHandler and the function returns False; no file is
            ' written if the failure comes before Save.
            cErrorHandler.ApplicationErrorHandler("cSettings", "pvteExportNameValueCollection", ex.Message, True)
        End Try
    End Function

    ' Import the name value collection
    Private Function pvteImportNameValueCollection(ByRef objDocument As XmlDocument) As Boolean

        Try
            Dim objConfigs As XmlElement
            Dim szValue As String
            Dim szName As String

            ' Elements are matched by Name, not by position, so their order in the file does not
            ' matter; unknown names are skipped, a missing name leaves its property unchanged, and
            ' for a repeated name the last one wins.
            For Each objConfigs In objDocument.DocumentElement.ChildNodes
                ' Convert the encoded value into the decoded value
                If BeginEnd.DecodeString(objConfigs.GetAttribute("Value"), szValue) = False Then
                    Exit Function
                End If
                szName = objConfigs.GetAttribute("Name")
                If szName = "DefaultTruckCompany" Then
                    Me.TruckCo = szValue
                ElseIf szName = "DefaultPickCompany" Then
                    Me.PickCo = szValue
                ElseIf szName = "DefaultBinType" Then
                    Me.BinType = szValue
                ElseIf szName = "DefaultTargetLocation" Then
                    Me.TargetLocation = szValue
                ElseIf szName = "EnableLogging" Then
                    Me.EnableLogging = CBool(szValue)
                ElseIf szName = "UseAimer" Then
                    Me.UseAimer = CBool(szValue)
                ElseIf szName = "AimTime" Then
                    ' CInt throws on non-numeric text, which ends in the Catch below with a False
                    ' result.
                    Me.AimTime = CInt(szValue)
                ElseIf szName = "DocketNoPrefix" Then
                    Me.DocketNoPrefix = szValue
                ElseIf szName = "TruckCoPrefix" Then
                    Me.TruckCoPrefix = szValue
                ElseIf szName = "PickGangPrefix" Then
                    Me.PickGangPrefix = szValue
                ElseIf szName = "BinLocationPrefix" Then
                    Me.BinLocationPrefix = szValue
                ElseIf szName = "BinNoPrefix" Then
                    Me.BinNoPrefix = szValue
                ElseIf szName = "UseInBatchMode" Then
                    Me.UseInBatchMode = CBool(szValue)
                ElseIf szName = "UseTruckNo" Then
                    Me.UseTruckNo = CBool(szValue)
                ElseIf szName = "UseFruitTemp" Then
                    Me.UseFruitTemp = CBool(szValue)
                ElseIf szName = "UseBinPickDate" Then
                    Me.UseBinPickDate = CBool(szValue)
                End If
            Next

            pvteImportNameValueCollection = True

        Catch ex As Exception
            ' Any conversion or cast error lands here; properties set before the failure keep
            ' their new values.
            cErrorHandler.ApplicationErrorHandler("cLocationSettings", "pvteImportNameValueCollection", ex.Message, True)
        End Try

    End Function

    ' Open a record at the specified path
    Public Function OpenRecord(ByVal szPath As String, ByRef szErrorMessage As String) As Boolean
        Try
            Dim objAppSettings As New NameValueCollection
            Dim objDocument As XmlDocument

            objDocument = New XmlDocument
            ' With no resolver, Load does not fetch external DTDs or entities referenced by the
            ' file.
            objDocument.XmlResolver = Nothing

            objDocument.Load(szPath & "\BinReceiptSettings.config")

            ' A False import makes OpenRecord return False too, with szErrorMessage left
            ' untouched.
            If pvteImportNameValueCollection(objDocument) = False Then Exit Function

            OpenRecord = True
        Catch ex As IO.FileNotFoundException
            cErrorHandler.ApplicationErrorHandler("cSettings", "New", ex.Message, False)
            ' Ignore this - likely due to config file not being there
            szErrorMessage = "FileNotFound"
            OpenRecord = True
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("cSettings", "New", ex.Message, True)
        End Try
    End Function

End Class
