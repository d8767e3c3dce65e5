Option Explicit On

Imports System.Collections.Specialized

''' <summary>
''' cLocationSettings
''' Stores and manages configuration data for this location mask
''' </summary>
Public Class cLocationSettings

    ''' <summary>
    ''' Saved to the file as an integer. The members carry no explicit values, so inserting or
    ''' reordering them changes what existing files mean.
    ''' </summary>
    Public Enum eClientSideValidation

        eCS_None
        eCS_RowsOnly
        eCS_RowsColumn
        eCS_RowsColumnHeight
    End Enum
#Region "Public Enumerations"

    ''' <summary>
    ''' enumeration of tab sequence available to the end user
    ''' </summary>
    Public Enum eTabIndex
        ''' <summary>
        ''' Lies below eTI_STORE and has no counterpart in eSaveOn.
        ''' </summary>
        eTI_FIRST = -1
        eTI_STORE = 0
        eTI_ROOM = 1
        eTI_ROW = 2
        eTI_COLUMN = 3
        eTI_HEIGHT = 4
        eTI_ITEM = 5
    End Enum

    ''' <summary>
    ''' Values 0 to 5 repeat eTabIndex, so the same integer names the same field in both. Values 6
    ''' and 7 have no tab counterpart. These are saved as integers, so renumbering them breaks
    ''' existing files.
    ''' </summary>
    Public Enum eSaveOn
        eTI_STORE = 0
        eTI_ROOM = 1
        eTI_ROW = 2
        eTI_COLUMN = 3
        eTI_HEIGHT = 4
        eTI_ITEM = 5
        eTI_SAVEBARCODE = 6
        eTI_NONE = 7
    End Enum

    ''' <summary>
    ''' Enumeration of all the different pallet and bin modes
    ''' </summary>
    Public Enum eLocationMode
        ''' <summary>
        ''' Saved to the file as integers, so these values must stay fixed for existing files to
        ''' load the same mode.
        ''' </summary>
        SCAN_MODE_LOCATION_PALLET = 0   ' Bin   Item ->    Or   Item -> Bin
        SCAN_MODE_PALLET_LOCATION = 1   ' Pallet   Bin  Item ->    or   Item -> Bin -> Pallet
        SCAN_MODE_PALLET_LOCATION_POSTION = 2   ' Pallet -> Bin -> Item or  Item -> Bin -> Pallet
        SCAN_MODE_NONE = 3              '    Item      or   Item -> Pallet
    End Enum

#End Region


#Region "Public Properties"

#Region "Diagnostic Checkbox"

    Private mbDisableModeButton As Boolean
    ''' <summary>
    ''' enables or disables the 'LOCATION MODE BUTTON
    ''' Currently, the 'Bin -> Pallet' mode is known to cause
    ''' accidental changes of mode when the user scans a bin barcode.
    ''' this options allows the location mode to be locked in by removing the
    ''' mode button
    ''' </summary>
    ''' <remarks>default value = false (button is available)</remarks>
    Public Property DisableModeButton() As Boolean
        Get
            Return mbDisableModeButton
        End Get
        Set(ByVal Value As Boolean)
            mbDisableModeButton = Value
        End Set
    End Property

    Private mbEnableLogging As Boolean
    ''' <summary>
    ''' enables or disables the logging of rf packets
    ''' Not recommended unless specifically required
    ''' as this slows down the response times in the software
    ''' </summary>
    ''' <remarks>default value = false (logging disabled)</remarks>
    Public Property EnableLogging() As Boolean
        Get
            Return mbEnableLogging
        End Get
        Set(ByVal Value As Boolean)
            mbEnableLogging = Value
        End Set
    End Property

#End Region

#Region "Custom Location Names"
    ''' <summary>
    ''' The four custom values are saved as enum integers. The loader casts them without a range
    ''' check, so an unknown number from the file is kept as it is.
    ''' </summary>
    Private meCustomBinSaveOn As eSaveOn
    ''' <summary>
    ''' stores the default values for bin location
    ''' </summary>
    ''' <value>bin save point default</value>
    ''' <returns>bin save point default</returns>
    Public Property CustomBinSaveOn() As eSaveOn
        Get
            Return meCustomBinSaveOn
        End Get
        Set(ByVal Value As eSaveOn)
            meCustomBinSaveOn = Value
        End Set
    End Property

    Private meCustomPalletSaveOn As eSaveOn
    ''' <summary>
    ''' stores the default values for pallet location
    ''' </summary>
    ''' <value>pallet save point default</value>
    ''' <returns>pallet save point default</returns>
    Public Property CustomPalletSaveOn() As eSaveOn
        Get
            Return meCustomPalletSaveOn
        End Get
        Set(ByVal Value As eSaveOn)
            meCustomPalletSaveOn = Value
        End Set
    End Property


    Private meCustomBinMode As eLocationMode
    ''' <summary>
    ''' stores the default values for bin location
    ''' </summary>
    ''' <value>bin location mode default</value>
    ''' <returns>bin location mode default</returns>
    Public Property CustomBinMode() As eLocationMode
        Get
            Return meCustomBinMode
        End Get
        Set(ByVal Value As eLocationMode)
            meCustomBinMode = Value
        End Set
    End Property

    Private meCustomPalletMode As eLocationMode
    ''' <summary>
    ''' stores the default values for pallet location
    ''' </summary>
    ''' <value>pallet location mode default</value>
    ''' <returns>pallet location mode default</returns>
    Public Property CustomPalletMode() As eLocationMode
        Get
            Return meCustomPalletMode
        End Get
        Set(ByVal Value As eLocationMode)
            meCustomPalletMode = Value
        End Set
    End Property
#End Region

#Region "Height - Column - Row - Room - Store"

    ''' <summary>
    ''' Reset to eCS_None on each load unless the file names it.
    ''' </summary>
    Private meClientSideValidation As eClientSideValidation
    Public Property ClientSideValidation() As eClientSideValidation
        Get
            Return meClientSideValidation
        End Get
        Set(ByVal Value As eClientSideValidation)
            meClientSideValidation = Value
        End Set
    End Property


#Region "Booleans"

    Private mbCustomMode As Boolean
    ''' <summary>
    ''' used when in custom location mode
    ''' </summary>
    ''' <value>stores whether custom/standard mode</value>
    ''' <returns>is custom/standard mode</returns>
    Public Property CustomMode() As Boolean
        Get
            Return mbCustomMode
        End Get
        Set(ByVal Value As Boolean)
            mbCustomMode = Value

        End Set
    End Property

    ''' <summary>
    ''' Initialised True here and again in pvteSetLocationsettingsDefaults, so both places must
    ''' change together.
    ''' </summary>
    Private mbCascadeLocationClearing As Boolean = True
    Public Property CascadeLocationClearing() As Boolean
        Get
            Return mbCascadeLocationClearing
        End Get
        Set(ByVal Value As Boolean)
            mbCascadeLocationClearing = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts empty rather than Nothing. SaveRecord calls ToString on it, so assigning Nothing
    ''' makes the save fail.
    ''' </summary>
    Private mszSaveBarcode As String = ""
    Public Property SaveBarcode() As String
        Get
            Return mszSaveBarcode
        End Get
        Set(ByVal Value As String)
            mszSaveBarcode = Value
        End Set
    End Property

    Private mbUseCheckDigit As Boolean
    Public Property UseCheckDigit() As Boolean
        Get
            Return mbUseCheckDigit
        End Get
        Set(ByVal Value As Boolean)
            mbUseCheckDigit = Value
        End Set
    End Property


    Private mbUsingConfirmations As Boolean
    ''' <summary>
    ''' stores whether a location confirmation is required
    ''' or optional when using a bin location
    ''' </summary>
    ''' <value>confirmation required or optional</value>
    ''' <returns>confirmation required/optional</returns>
    Public Property UsingConfirmation() As Boolean
        Get
            Return mbUsingConfirmations
        End Get
        Set(ByVal Value As Boolean)
            mbUsingConfirmations = Value
        End Set
    End Property
#End Region

#Region "Enumerations"
    Private meLocationMode As eLocationMode
    ''' <summary>
    ''' stores the current bin/pallet location mode
    ''' </summary>
    ''' <value>bin/pallet location mode</value>
    ''' <returns>bin/pallet location mode</returns>
    Public Property LocationMode() As eLocationMode
        Get
            Return meLocationMode
        End Get
        Set(ByVal Value As eLocationMode)
            meLocationMode = Value
        End Set
    End Property
    Private meSaveOnField As eSaveOn
    ''' <summary>
    ''' stores the default values for stnadard location mode
    ''' </summary>
    ''' <value>default save points</value>
    ''' <returns>default save points</returns>
    Public Property SaveOnField() As eSaveOn
        Get
            Return meSaveOnField
        End Get
        Set(ByVal Value As eSaveOn)
            meSaveOnField = Value
        End Set
    End Property
#End Region

#Region "Data format limits - Lengths"
    ''' <summary>
    ''' No bounds are enforced on these lengths, and the loader takes any integer CInt accepts.
    ''' After a load the defaults are 64 for the location fields and 20 for the item.
    ''' </summary>
    Private mnLengthStore As Integer
    Private mnLengthRoom As Integer
    Private mnLengthRow As Integer
    Private mnLengthColumn As Integer
    Private mnLengthHeight As Integer
    Private mnLengthItem As Integer
    ''' <summary>
    ''' maximum length for store field
    ''' </summary>
    ''' <value>integer</value>
    ''' <returns>integer</returns>
    Public Property LengthStore() As Integer
        Get
            Return mnLengthStore
        End Get
        Set(ByVal Value As Integer)
            mnLengthStore = Value
        End Set
    End Property

    ''' <summary>
    ''' maximum length for room field
    ''' </summary>
    ''' <value>integer</value>
    ''' <returns>integer</returns>
    Public Property LengthRoom() As Integer
        Get
            Return mnLengthRoom
        End Get
        Set(ByVal Value As Integer)
            mnLengthRoom = Value
        End Set
    End Property

    ''' <summary>
    ''' maximum length for row field
    ''' </summary>
    ''' <value>integer</value>
    ''' <returns>integer</returns>
    Public Property LengthRow() As Integer
        Get
            Return mnLengthRow
        End Get
        Set(ByVal Value As Integer)
            mnLengthRow = Value
        End Set
    End Property

    ''' <summary>
    ''' maximum length for column field
    ''' </summary>
    ''' <value>integer</value>
    ''' <returns>integer</returns>
    Public Property LengthColumn() As Integer
        Get
            Return mnLengthColumn
        End Get
        Set(ByVal Value As Integer)
            mnLengthColumn = Value
        End Set
    End Property

    ''' <summary>
    ''' maximum length for height field
    ''' </summary>
    ''' <value>integer</value>
    ''' <returns>integer</returns>
    Public Property LengthHeight() As Integer
        Get
            Return mnLengthHeight
        End Get
        Set(ByVal Value As Integer)
            mnLengthHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' maximum length for item field
    ''' </summary>
    ''' <value>integer</value>
    ''' <returns>integer</returns>
    Public Property LengthItem() As Integer
        Get
            Return mnLengthItem
        End Get
        Set(ByVal Value As Integer)
            mnLengthItem = Value
        End Set
    End Property

#End Region

#Region "Added Prefixes"
    ''' <summary>
    ''' These starting prefixes are repeated in pvteSetLocationsettingsDefaults. Change both
    ''' together, or a fresh instance and a loaded one will disagree.
    ''' </summary>
    Private mszPrefixStore As String = "S"
    ''' <summary>
    ''' stores the prefix to be added to the store bar code/RF entry
    ''' </summary>
    ''' <value>prefix string</value>
    ''' <returns>prefix string</returns>
    Public Property PrefixStore() As String
        Get
            Return mszPrefixStore
        End Get
        Set(ByVal Value As String)
            mszPrefixStore = Value
        End Set
    End Property

    Private mszPrefixRoom As String = "R"
    ''' <summary>
    ''' stores the prefix to be added to the room bar code/RF entry
    ''' </summary>
    ''' <value>prefix string</value>
    ''' <returns>prefix string</returns>
    Public Property PrefixRoom() As String
        Get
            Return mszPrefixRoom
        End Get
        Set(ByVal Value As String)
            mszPrefixRoom = Value
        End Set
    End Property

    Private mszPrefixRow As String = "W"
    ''' <summary>
    ''' stores the prefix to be added to the row bar code/RF entry
    ''' </summary>
    ''' <value>prefix string</value>
    ''' <returns>prefix string</returns>
    Public Property PrefixRow() As String
        Get
            Return mszPrefixRow
        End Get
        Set(ByVal Value As String)
            mszPrefixRow = Value
        End Set
    End Property

    Private mszPrefixColumn As String = "C"
    ''' <summary>
    ''' stores the prefix to be added to the column bar code/RF entry
    ''' </summary>
    ''' <value>prefix string</value>
    ''' <returns>prefix string</returns>
    Public Property PrefixColumn() As String
        Get
            Return mszPrefixColumn
        End Get
        Set(ByVal Value As String)
            mszPrefixColumn = Value
        End Set
    End Property

    Private mszPrefixHeight As String = "H"
    ''' <summary>
    ''' stores the prefix to be added to the height bar code/RF entry
    ''' </summary>
    ''' <value>prefix string</value>
    ''' <returns>prefix string</returns>
    Public Property PrefixHeight() As String
        Get
            Return mszPrefixHeight
        End Get
        Set(ByVal Value As String)
            mszPrefixHeight = Value
        End Set
    End Property
#End Region

#Region "Valid Entry"
    ''' <summary>
    ''' After a load with no matching keys, only room and row are required.
    ''' </summary>
    Private mbRequiredStore As Boolean
    ''' <summary>
    ''' stores whether a location store value entry is required
    ''' </summary>
    ''' <value>true - yes        false - no</value>
    ''' <returns>requirement boolean</returns>
    Public Property RequiredStore() As Boolean
        Get
            Return mbRequiredStore
        End Get
        Set(ByVal Value As Boolean)
            mbRequiredStore = Value
        End Set
    End Property

    Private mbRequiredRoom As Boolean
    ''' <summary>
    ''' stores whether a location Room value entry is required
    ''' </summary>
    ''' <value>true - yes        false - no</value>
    ''' <returns>requirement boolean</returns>
    Public Property RequiredRoom() As Boolean
        Get
            Return mbRequiredRoom
        End Get
        Set(ByVal Value As Boolean)
            mbRequiredRoom = Value
        End Set
    End Property

    Private mbRequiredRow As Boolean
    ''' <summary>
    ''' stores whether a location Row value entry is required
    ''' </summary>
    ''' <value>true - yes        false - no</value>
    ''' <returns>requirement boolean</returns>
    Public Property RequiredRow() As Boolean
        Get
            Return mbRequiredRow
        End Get
        Set(ByVal Value As Boolean)
            mbRequiredRow = Value
        End Set
    End Property

    Private mbRequiredColumn As Boolean
    ''' <summary>
    ''' stores whether a location Column value entry is required
    ''' </summary>
    ''' <value>true - yes        false - no</value>
    ''' <returns>requirement boolean</returns>
    Public Property RequiredColumn() As Boolean
        Get
            Return mbRequiredColumn
        End Get
        Set(ByVal Value As Boolean)
            mbRequiredColumn = Value
        End Set
    End Property

    Private mbRequiredHeight As Boolean
    ''' <summary>
    ''' stores whether a location Height value entry is required
    ''' </summary>
    ''' <value>true - yes        false - no</value>
    ''' <returns>requirement boolean</returns>
    Public Property RequiredHeight() As Boolean
        Get
            Return mbRequiredHeight
        End Get
        Set(ByVal Value As Boolean)
            mbRequiredHeight = Value
        End Set
    End Property
#End Region

#Region "Visibility"

    ''' <summary>
    ''' After a load with no matching keys, every field except store is visible.
    ''' </summary>
    Private mbVisibleStore As Boolean
    ''' <summary>
    ''' stores whether the store control is to be 
    ''' made visible to the user
    ''' </summary>
    ''' <value>store control visibility</value>
    ''' <returns>store control visibility</returns>
    Public Property VisibleStore() As Boolean
        Get
            Return mbVisibleStore
        End Get
        Set(ByVal Value As Boolean)
            mbVisibleStore = Value
        End Set
    End Property

    Private mbVisibleRoom As Boolean
    ''' <summary>
    ''' stores whether the Room control is to be 
    ''' made visible to the user
    ''' </summary>
    ''' <value>Room control visibility</value>
    ''' <returns>Room control visibility</returns>
    Public Property VisibleRoom() As Boolean
        Get
            Return mbVisibleRoom
        End Get
        Set(ByVal Value As Boolean)
            mbVisibleRoom = Value
        End Set
    End Property

    Private mbVisibleRow As Boolean
    ''' <summary>
    ''' stores whether the Row control is to be 
    ''' made visible to the user
    ''' </summary>
    ''' <value>Row control visibility</value>
    ''' <returns>Row control visibility</returns>
    Public Property VisibleRow() As Boolean
        Get
            Return mbVisibleRow
        End Get
        Set(ByVal Value As Boolean)
            mbVisibleRow = Value
        End Set
    End Property

    Private mbVisibleColumn As Boolean
    ''' <summary>
    ''' stores whether the Column control is to be 
    ''' made visible to the user
    ''' </summary>
    ''' <value>Column control visibility</value>
    ''' <returns>Column control visibility</returns>
    Public Property VisibleColumn() As Boolean
        Get
            Return mbVisibleColumn
        End Get
        Set(ByVal Value As Boolean)
            mbVisibleColumn = Value
        End Set
    End Property

    Private mbVisibleHeight As Boolean
    ''' <summary>
    ''' stores whether the Height control is to be 
    ''' made visible to the user
    ''' </summary>
    ''' <value>Height control visibility</value>
    ''' <returns>Height control visibility</returns>
    Public Property VisibleHeight() As Boolean
        Get
            Return mbVisibleHeight
        End Get
        Set(ByVal Value As Boolean)
            mbVisibleHeight = Value
        End Set
    End Property
#End Region

#Region "Default values"
    ''' <summary>
    ''' Start empty, and OpenRecord resets them to empty strings.
    ''' </summary>
    Private mszDefaultHeight As String = ""
    ''' <summary>
    ''' stores the default values for the height
    ''' </summary>
    ''' <value>default string value to place in the height textbox</value>
    ''' <returns>default string value to place in the height textbox</returns>
    Public Property DefaultHeight() As String
        Get
            Return mszDefaultHeight
        End Get
        Set(ByVal Value As String)
            mszDefaultHeight = Value
        End Set
    End Property

    Private mszDefaultColumn As String = ""
    ''' <summary>
    ''' stores the default values for the Column
    ''' </summary>
    ''' <value>default string value to place in the column textbox</value>
    ''' <returns>default string value to place in the column textbox</returns>
    Public Property DefaultColumn() As String
        Get
            Return mszDefaultColumn
        End Get
        Set(ByVal Value As String)
            mszDefaultColumn = Value
        End Set
    End Property

    Private mszDefaultRow As String = ""
    ''' <summary>
    ''' stores the default values for the Row
    ''' </summary>
    ''' <value>default string value to place in the row textbox</value>
    ''' <returns>default string value to place in the row textbox</returns>
    Public Property DefaultRow() As String
        Get
            Return mszDefaultRow
        End Get
        Set(ByVal Value As String)
            mszDefaultRow = Value
        End Set
    End Property

    Private mszDefaultRoom As String = ""
    ''' <summary>
    ''' stores the default values for the Room
    ''' </summary>
    ''' <value>default string value to place in the room textbox</value>
    ''' <returns>default string value to place in the room textbox</returns>
    Public Property DefaultRoom() As String
        Get
            Return mszDefaultRoom
        End Get
        Set(ByVal Value As String)
            mszDefaultRoom = Value
        End Set
    End Property

    Private mszDefaultStore As String = ""
    ''' <summary>
    ''' stores the default values for the store
    ''' </summary>
    ''' <value>default string value to place in the store textbox</value>
    ''' <returns>default string value to place in the store textbox</returns>
    Public Property DefaultStore() As String
        Get
            Return mszDefaultStore
        End Get
        Set(ByVal Value As String)
            mszDefaultStore = Value
        End Set
    End Property
#End Region
#End Region
#End Region


#Region "Public Methods"

    ''' <summary>
    ''' Import settings data from specified file
    ''' path into local object instance data
    ''' </summary>
    ''' <param name="szPath">path of settings file</param>
    ''' <param name="szErrorMessage">receives error message (if any)</param>
    ''' <returns>true - imported success      false - operation failed</returns>
    Public Function OpenRecord(ByVal szPath As String, ByRef szErrorMessage As String) As Boolean

        ' Any failure other than a missing file returns False.
        Try
            Dim objNVC As New NameValueCollection
            Dim objDoc As New Xml.XmlDocument
            ' Defaults go in before the load, so a missing file, or a key absent from the file,
            ' leaves the default value in place.
            pvteSetLocationsettingsDefaults()
            ' szPath is a folder, and the file name is joined with a backslash, so "\Data" reads
            ' "\Data\LocationSettings.config".
            objDoc.Load(szPath & "\LocationSettings.config")
            ' On a failed import the result is False, but values read before the failing element
            ' stay applied.
            If Not pvteImportNameValueCollection(objDoc) Then
                Exit Try
            End If
            OpenRecord = True
        Catch ex0 As IO.FileNotFoundException
            cErrorHandler.ApplicationErrorHandler("cSettings", "New", ex0.Message, False)
            OpenRecord = True
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("cSettings", "New", ex.Message, True)
        End Try
    End Function

#End Region

#Region "Private Methods"


    ''' <summary>
    ''' Imports data from the specified document
    ''' </summary>
    ''' <param name="objDocument">settings document to read the values from</param>
    ''' <returns>true - success    false - failed</returns>
    Private Function pvteImportNameValueCollection(ByRef objDocument As Xml.XmlDocument) As Boolean


        Dim objElement As Xml.XmlElement
        Dim szString As String
        Try

            ' Every child of the root is taken as an element. A comment or text node there fails
            ' the cast and the import returns False. The root's own name is never checked.
            For Each objElement In objDocument.DocumentElement.ChildNodes

                ' Each value is decoded before its name is looked at. An undecodable value
                ' therefore stops the import even under an unknown name, and the elements after it
                ' are not read.
                If Not BeginEnd.DecodeString(objElement.GetAttribute("Value"), szString) Then Exit Try

                ' Unknown names are skipped. If a name repeats, the later element wins.
                Select Case objElement.GetAttribute("Name")
                    Case "DefaultStore"             'Store.DefaultStore
                        Me.DefaultStore = szString
                    Case "DefaultRoom"             'Store.DefaultRoom
                        Me.DefaultRoom = szString
                    Case "DefaultRow"             'Store.DefaultRow
                        Me.DefaultRow = szString
                    Case "DefaultColumn"             'Store.DefaultColumn
                        Me.DefaultColumn = szString
                    Case "DefaultHeight"             'Store.DefaultHeight
                        Me.DefaultHeight = szString

                    Case "RequiredStore"             'Store.RequiredStore
                        ' CBool accepts the "True" and "False" that SaveRecord writes, and also
                        ' numbers. Anything else throws and ends the import with False.
                        Me.RequiredStore = CBool(szString)
                    Case "RequiredRoom"             'Store.RequiredRoom
                        Me.RequiredRoom = CBool(szString)
                    Case "RequiredRow"             'Store.RequiredRow
                        Me.RequiredRow = CBool(szString)
                    Case "RequiredColumn"             'Store.RequiredColumn
                        Me.RequiredColumn = CBool(szString)
                    Case "RequiredHeight"             'Store.RequiredHeight
                        Me.RequiredHeight = CBool(szString)

                    Case "PrefixStore"           'Store.PrefixStore
                        Me.PrefixStore = szString
                    Case "PrefixRoom"            'Store.PrefixRoom
                        Me.PrefixRoom = szString
                    Case "PrefixRow"             'Store.PrefixRow
                        Me.PrefixRow = szString
                    Case "PrefixColumn"          'Store.PrefixColumn
                        Me.PrefixColumn = szString
                    Case "PrefixHeight"          'Store.PrefixHeight
                        Me.PrefixHeight = szString


                    Case "VisibleStore"           'Store.VisibleStore
                        Me.VisibleStore = CBool(szString)
                    Case "VisibleRoom"            'Store.VisibleRoom
                        Me.VisibleRoom = CBool(szString)
                    Case "VisibleRow"             'Store.VisibleRow
                        Me.VisibleRow = CBool(szString)
                    Case "VisibleColumn"          'Store.VisibleColumn
                        Me.VisibleColumn = CBool(szString)
                    Case "VisibleHeight"          'Store.VisibleHeight
                        Me.VisibleHeight = CBool(szString)

                    Case "LengthStore"           'Store.LengthStore
                        ' A non-numeric length throws and ends the import. No range check is made
                        ' on numeric ones.
                        Me.LengthStore = CInt(szString)
                    Case "LengthRoom"            'Store.LengthRoom
                        Me.LengthRoom = CInt(szString)
                    Case "LengthRow"             'Store.LengthRow
                        Me.LengthRow = CInt(szString)
                    Case "LengthColumn"          'Store.LengthColumn
                        Me.LengthColumn = CInt(szString)
                    Case "LengthHeight"          'Store.LengthHeight
                        Me.LengthHeight = CInt(szString)
                    Case "LengthItem"          'Store.LengthItem
                        Me.LengthItem = CInt(szString)


                    Case "LocationMode"         'Store.LocationMode
                        ' CType to an enum does not check range, so an out-of-range number from
                        ' the file is stored unchanged.
                        Me.LocationMode = CType(CInt(szString), cLocationSettings.eLocationMode)
                    Case "SaveOnField"         'Store.SaveOnField
                        Me.SaveOnField = CType(CInt(szString), cLocationSettings.eSaveOn)
                    Case "CustomPalletMode"         'Store.CustomPalletMode
                        Me.CustomPalletMode = CType(CInt(szString), cLocationSettings.eLocationMode)
                    Case "CustomPalletSaveOn"         'Store.CustomPalletSaveOn
                        Me.CustomPalletSaveOn = CType(CInt(szString), cLocationSettings.eSaveOn)
                    Case "CustomBinMode"         'Store.CustomBinMode
                        Me.CustomBinMode = CType(CInt(szString), cLocationSettings.eLocationMode)
                    Case "CustomBinSaveOn"         'Store.CustomBinSaveOn
                        Me.CustomBinSaveOn = CType(CInt(szString), cLocationSettings.eSaveOn)

                    Case "UsingConfirmation"         'Store.UsingConfirmation
                        Me.UsingConfirmation = CBool(szString)
                    Case "CustomMode"                'Store.CustomMode
                        Me.CustomMode = CBool(szString)
                    Case "UseCheckDigit"            'Store.UseCheckDigit
                        Me.UseCheckDigit = CBool(szString)
                    Case "CascadeLocationClearing"           'Store.CascadeLocationClearing
                        Me.CascadeLocationClearing = CBool(szString)
                    Case "SaveBarcode"           'Store.use barcode string
                        Me.SaveBarcode = szString

                    Case "ClientSideValidation"           'Store.ClientValidationMode
                        ' Read by position in eClientSideValidation, since its members have
                        ' implicit values 0 to 3.
                        Me.ClientSideValidation = CType(CInt(szString), cLocationSettings.eClientSideValidation)

                    Case "EnableLogging"  'enable/disable logging
                        Me.EnableLogging = CBool(szString)
                    Case "DisableModeButton"  'enable/disable mode button
                        Me.DisableModeButton = CBool(szString)
                End Select
            Next

            pvteImportNameValueCollection = True
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("cLocationSettings", "pvteImportNameValueCollection", ex.Message, True)
        End Try

    End Function


    ''' <summary>
    ''' Supplies the values that stand when the file lacks a key. OpenRecord runs this before
    ''' reading.
    ''' </summary>
    Private Function pvteSetLocationsettingsDefaults() As Boolean

        Me.DefaultStore = ""
        Me.DefaultRoom = ""
        Me.DefaultRow = ""
        Me.DefaultColumn = ""
        Me.DefaultHeight = ""

        Me.RequiredStore = False
        Me.RequiredRoom = True
        Me.RequiredRow = True
        Me.RequiredColumn = False
        Me.RequiredHeight = False

        Me.PrefixStore = "S"
        Me.PrefixRoom = "R"
        Me.PrefixRow = "W"
        Me.PrefixColumn = "C"
        Me.PrefixHeight = "H"

        Me.VisibleStore = False
        Me.VisibleRoom = True
        Me.VisibleRow = True
        Me.VisibleColumn = True
        Me.VisibleHeight = True

        Me.LengthStore = 64
        Me.LengthRoom = 64
        Me.LengthRow = 64
        Me.LengthColumn = 64
        Me.LengthHeight = 64
        Me.LengthItem = 20

        ' The standard mode and both custom modes start on the same mode and save point.
        Me.LocationMode = eLocationMode.SCAN_MODE_LOCATION_PALLET
        Me.SaveOnField = eSaveOn.eTI_ITEM
        Me.CustomPalletMode = eLocationMode.SCAN_MODE_LOCATION_PALLET
        Me.CustomPalletSaveOn = eSaveOn.eTI_ITEM
        Me.CustomBinMode = eLocationMode.SCAN_MODE_LOCATION_PALLET
        Me.CustomBinSaveOn = eSaveOn.eTI_ITEM

        Me.UsingConfirmation = False
        Me.CustomMode = False
        Me.CascadeLocationClearing = True
        Me.SaveBarcode = ""
        Me.ClientSideValidation = eClientSideValidation.eCS_None
        Me.EnableLogging = False
        Me.DisableModeButton = False
    End Function

    ''' <summary>
    ''' Save settings data to named file
    ''' in local instance data
    ''' </summary>
    ''' <param name="szPath">path of settings file</param>
    ''' <param name="szErrorMessage">receives error message (if any)</param>
    ''' <returns>true - save operation success    false - save operation failed</returns>
    Public Function SaveRecord(ByVal szPath As String, ByRef szErrorMessage As String) As Boolean

        Dim i As String
        Dim szString As String
        Dim objAtr As Xml.XmlAttribute
        Dim nvc As NameValueCollection
        Dim objDoc As Xml.XmlDocument
        Dim objElementRoot As Xml.XmlElement
        Dim objElement As Xml.XmlElement
        Try

            objDoc = New Xml.XmlDocument             'Create xml structure
            ' The loader reads only the children of the root, so this name is not needed for
            ' reading back.
            objElementRoot = objDoc.CreateElement("appsettings")            'Create root

            ' Keys here must match the Case labels in pvteImportNameValueCollection. A name the
            ' loader does not know is written but ignored on read.
            nvc = New NameValueCollection      'Put data into Collector

            nvc.Add("DefaultStore", DefaultStore)
            nvc.Add("DefaultRoom", DefaultRoom)
            nvc.Add("DefaultRow", DefaultRow)
            nvc.Add("DefaultColumn", DefaultColumn)
            nvc.Add("DefaultHeight", DefaultHeight)

            ' Booleans are written as "True" or "False", which CBool reads back.
            nvc.Add("RequiredStore", RequiredStore.ToString)
            nvc.Add("RequiredRoom", RequiredRoom.ToString)
            nvc.Add("RequiredRow", RequiredRow.ToString)
            nvc.Add("RequiredColumn", RequiredColumn.ToString)
            nvc.Add("RequiredHeight", RequiredHeight.ToString)

            nvc.Add("PrefixStore", PrefixStore)
            nvc.Add("PrefixRoom", PrefixRoom)
            nvc.Add("PrefixRow", PrefixRow)
            nvc.Add("PrefixColumn", PrefixColumn)
            nvc.Add("PrefixHeight", PrefixHeight)

            nvc.Add("VisibleStore", VisibleStore.ToString)
            nvc.Add("VisibleRoom", VisibleRoom.ToString)
            nvc.Add("VisibleRow", VisibleRow.ToString)
            nvc.Add("VisibleColumn", VisibleColumn.ToString)
            nvc.Add("VisibleHeight", VisibleHeight.ToString)

            nvc.Add("LengthStore", CStr(LengthStore))
            nvc.Add("LengthRoom", CStr(LengthRoom))
            nvc.Add("LengthRow", CStr(LengthRow))
            nvc.Add("LengthColumn", CStr(LengthColumn))
            nvc.Add("LengthHeight", CStr(LengthHeight))

            ' Enums are written as integers, not names, so renumbering an enum changes what saved
            ' files mean.
            nvc.Add("LocationMode", CInt(LocationMode).ToString)
            nvc.Add("SaveOnField", CInt(SaveOnField).ToString)
            nvc.Add("CustomPalletMode", CInt(CustomPalletMode).ToString)
            nvc.Add("CustomPalletSaveOn", CInt(CustomPalletSaveOn).ToString)
            nvc.Add("CustomBinMode", CInt(CustomBinMode).ToString)
            nvc.Add("CustomBinSaveOn", CInt(CustomBinSaveOn).ToString)

            nvc.Add("UsingConfirmation", UsingConfirmation.ToString)
            nvc.Add("CustomMode", CustomMode.ToString)
            nvc.Add("UseCheckDigit", UseCheckDigit.ToString)
            ' Throws if SaveBarcode is Nothing, which ends the save with False.
            nvc.Add("SaveBarcode", SaveBarcode.ToString)
            nvc.Add("CascadeLocationClearing", CascadeLocationClearing.ToString)
            nvc.Add("ClientSideValidation", CInt(ClientSideValidation).ToString)
            ' Element order does not matter to the loader, so this can sit apart from the other
            ' lengths.
            nvc.Add("LengthItem", CStr(LengthItem))
            nvc.Add("EnableLogging", CStr(EnableLogging))             'Enable or disable RF logging
            nvc.Add("DisableModeButton", CStr(DisableModeButton))             'disable the mode button 


            ' Each key was added exactly once, so GetValues(i)(0) is its only value.
            For Each i In nvc.Keys

                objElement = objDoc.CreateElement("add")

                objAtr = objDoc.CreateAttribute("Name")         'Create attr
                objAtr.Value = i                                'Add value to attribute
                objElement.Attributes.Append(objAtr)
                objAtr = objDoc.CreateAttribute("Value")        'Create attr
                ' An encoding failure exits before objDoc.Save, so the existing file is left
                ' untouched and the result is False.
                If Not BeginEnd.EncodeString(nvc.GetValues(i)(0), szString) Then Exit Try

                objAtr.Value = szString                         'Add encoded value to attribute
                objElement.Attributes.Append(objAtr)

                objElementRoot.AppendChild(objElement)
            Next
            objDoc.AppendChild(objElementRoot)              'add all elements to the new doc
            ' Uses the same folder-plus-name rule as OpenRecord and replaces any file already
            ' there.
            objDoc.Save(szPath & "\LocationSettings.config")                     'Save doc
            SaveRecord = True
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("cSettings", "pvteExportNameValueCollection", ex.Message, True)
        End Try
    End Function
#End Region


End Class
