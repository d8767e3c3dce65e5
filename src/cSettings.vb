''' <summary>
''' Loads the application's settings from an XML file in a given folder into a name/value collection
''' and exposes each one as a typed property that falls back to a default when the key is missing or
''' cannot be converted. The constructor reads each element's Name attribute and its Value
''' attribute, decoding the value through BeginEnd.DecodeString. SaveSettings reverses this with
''' BeginEnd.EncodeString and overwrites the same file. Setters change only the in-memory
''' collection, so nothing reaches disk until SaveSettings runs. The device flags, DatabaseClass and
''' LogonLastPassword are held in plain fields and are never written to the file.
''' </summary>
Public Class cSettings

	''' <summary>
	''' Backing store for every persisted setting, keyed by the file's Name attributes; it is
	''' created before the file is read, so getters still work against an empty collection when
	''' loading fails.
	''' </summary>
	Dim mcolSettings As System.Collections.Specialized.NameValueCollection
	Dim mbIsCV30 As Boolean
	Dim mbIsRFID As Boolean
	Dim mbIsVC5090 As Boolean
	Dim mbIsAvo As Boolean
	Dim mnDatabaseClass As Integer
	Dim mbIsMelnotia As Boolean = False
	Dim mbIsGarnevik As Boolean = False
	Dim mszStickyLocationPrefix As String = String.Empty
	Dim mbIsMelnoTiaMarshallRoad As Boolean = False
	Dim mbIsCV31 As Boolean
	Dim mbIgnoreDatabase As Boolean = False
	Dim mbIsWinCE As Boolean

	Public Property IsVC5090() As Boolean
		Get
			IsVC5090 = mbIsVC5090
		End Get
		Set(ByVal Value As Boolean)
			mbIsVC5090 = Value
		End Set
	End Property

	Public Property IsCV30() As Boolean
		Get
			IsCV30 = mbIsCV30
		End Get
		Set(ByVal Value As Boolean)
			mbIsCV30 = Value
		End Set

	End Property

	Public Property IsCV31() As Boolean
		Get
			IsCV31 = mbIsCV31
		End Get
		Set(ByVal Value As Boolean)
			mbIsCV31 = Value
		End Set

	End Property

	Public Property IsRFID() As Boolean
		Get
			IsRFID = mbIsRFID
		End Get
		Set(ByVal Value As Boolean)
			mbIsRFID = Value
		End Set
	End Property

	Public Property IsMelnoTia() As Boolean
		Get
			IsMelnoTia = mbIsMelnotia
		End Get
		Set(ByVal Value As Boolean)
			mbIsMelnotia = Value
		End Set
	End Property

	Public Property IsMelnoTiaMarshallRoad() As Boolean
		Get
			Return mbIsMelnoTiaMarshallRoad
		End Get
		Set(ByVal Value As Boolean)
			mbIsMelnoTiaMarshallRoad = Value
		End Set
	End Property

	Public Property IsGarnevik() As Boolean
		Get
			IsGarnevik = mbIsGarnevik
		End Get
		Set(ByVal Value As Boolean)
			mbIsGarnevik = Value
		End Set
	End Property

	Public Property StickyLocationPrefix() As String
		Get
			Try
				' A missing key makes the indexer return Nothing rather than the empty string; the
				' catch supplies "" only when the lookup itself throws.
				Return Me.mcolSettings("StickyLocationPrefix")
			Catch ex As Exception
				Return ""
			End Try
		End Get
		Set(ByVal Value As String)
			mcolSettings("StickyLocationPrefix") = Value
		End Set
	End Property

	Public Property MelnoTiaTempRecordBatchMode() As Boolean
		Get
			Dim sz As String
			Try
				sz = mcolSettings("MelnoTiaTempRecordBatchMode")
				If sz Is Nothing Then
					sz = "0"
				End If
			Catch ex As Exception
				sz = "0"
			End Try
			' CBool accepts "True"/"False" or numeric text, where any nonzero number is True. The
			' setter stores CInt(Value), which is -1 for True, so True is written as "-1" and read
			' back as True.
			Return CBool(sz)
		End Get
		Set(ByVal Value As Boolean)
			mcolSettings("MelnoTiaTempRecordBatchMode") = CInt(Value).ToString
		End Set
	End Property

	Public Property IsAvo() As Boolean
		Get
			IsAvo = mbIsAvo
		End Get
		Set(ByVal Value As Boolean)
			mbIsAvo = Value
		End Set
	End Property


	Public Property IsWinCE() As Boolean
		Get
			IsWinCE = mbIsWinCE
		End Get
		Set(ByVal Value As Boolean)
			Me.mbIsWinCE = Value
		End Set
	End Property

	Public Property UsersChoiceForPersistentStorageForDatabase() As String
		Get
			Dim sz As String
			Try
				' A missing key returns Nothing; "Unknown" is produced only when the lookup
				' throws.
				sz = mcolSettings("UserHasChosenPersistentStorageForDatabase")
			Catch ex As Exception
				sz = "Unknown"
			End Try
			Return sz
		End Get
		Set(ByVal Value As String)
			mcolSettings("UserHasChosenPersistentStorageForDatabase") = Value
		End Set
	End Property

	Public ReadOnly Property DeviceIPAddress() As String
		Get
			Try
				Dim szHostName As String = ""
				Dim IPEntry As System.Net.IPHostEntry
				Dim IPAddresses As System.Net.IPAddress()
				Dim IPAddress As System.Net.IPAddress
				Dim sParts As String()
				Dim szIPAddress As String = String.Empty

				' Resolves the device's own host name and picks an address from the result.
				szHostName = System.Net.Dns.GetHostName

				IPEntry = System.Net.Dns.Resolve(szHostName)
				IPAddresses = IPEntry.AddressList

				For Each IPAddress In IPEntry.AddressList
					' Splitting on "." separates a dotted address such as a.b.c.d into four parts
					' (upper bound 3), so the first address containing a dot is taken. An address
					' with no dot, such as fe80::1, gives upper bound 0 and is skipped.
					sParts = Split(IPAddress.ToString, ".")
					If sParts.GetUpperBound(0) > 0 Then
						szIPAddress = (IPAddress.ToString)
						Exit For
					End If
				Next

				' If we didn't sort lets just grab the first item
				If szIPAddress.Length = 0 Then
					' Falls back to the first address when none contains a dot; an empty address
					' list makes this index throw, and the catch then returns "".
					szIPAddress = IPAddresses(0).ToString()
				End If

				Return szIPAddress
			Catch ex As Exception
				Return ""
			End Try
		End Get
	End Property

	Public Sub New(ByVal szPath As String)

		Try
			mcolSettings = New System.Collections.Specialized.NameValueCollection()
			Dim objDoc As System.Xml.XmlDocument
			objDoc = New System.Xml.XmlDocument()
			' The file name is fixed and joined to szPath with a backslash, so szPath should not
			' end in one.
			objDoc.Load(szPath + "\KiwiPPC2000RD.config")

			' A failed import leaves whatever entries were added before the failure, and the
			' object is still constructed.
			If Not pvteImportNameValueCollection(objDoc) Then
				Exit Sub
			End If

		Catch ex As System.IO.FileNotFoundException
			' A missing file is reported with the final argument False, other failures with True.
			' In both cases the collection stays usable and every getter returns its default.
			cErrorHandler.ApplicationErrorHandler("cSettings", "New", ex.Message, False)

		Catch ex As Exception
			cErrorHandler.ApplicationErrorHandler("cSettings", "New", ex.Message, True)

		End Try

	End Sub

	Public Function SaveSettings(ByVal szPath As String) As Boolean
		' Returns True only when every entry was encoded and the file was saved; otherwise it
		' returns False and the file on disk is left as it was.
		Return Me.pvteExportNameValueCollection(szPath, Me.mcolSettings)
	End Function


	Private Function pvteImportNameValueCollection(ByRef objDocument As System.Xml.XmlDocument) As Boolean

		Try
			Dim nde As System.Xml.XmlElement
			Dim szValue As String

			' Each child node is treated as an XmlElement; a child of another node type fails the
			' cast, which is caught and logged, and the function returns False.
			For Each nde In objDocument.DocumentElement.ChildNodes
				' Stops at the first value that does not decode, returning the default False and
				' keeping only the entries added so far.
				If Not BeginEnd.DecodeString(nde.GetAttribute("Value"), szValue) Then
					Exit Function
				End If

				' Add appends rather than replaces, so a Name repeated in the file holds several
				' values; the indexer then returns them joined with commas, while the export
				' writes back only the first one.
				mcolSettings.Add(nde.GetAttribute("Name"), szValue)
			Next

			pvteImportNameValueCollection = True
		Catch ex As Exception
			cErrorHandler.ApplicationErrorHandler("cSettings", "pvteImportNameValueCollection", ex.Message, True)

		End Try

	End Function

	Private Function pvteExportNameValueCollection(ByVal szPath As String, ByRef colSettings As System.Collections.Specialized.NameValueCollection) As Boolean

		Try
			Dim objDoc As System.Xml.XmlDocument
			Dim nodeRoot As System.Xml.XmlElement
			Dim szKey As String
			Dim nde As System.Xml.XmlElement
			Dim att As System.Xml.XmlAttribute
			Dim szValue As String

			objDoc = New System.Xml.XmlDocument()
			' Rebuilds the whole document from scratch as an appsettings root with one add element
			' per key, so any key created in memory by a setter becomes part of the file.
			nodeRoot = objDoc.CreateElement("appsettings")

			' Loop through all the keys
			For Each szKey In mcolSettings.Keys
				nde = objDoc.CreateElement("add")

				' Add Name
				att = objDoc.CreateAttribute("Name")
				att.Value = szKey
				nde.Attributes.Append(att)

				' Add Value
				att = objDoc.CreateAttribute("Value")
				' Only the first value stored under a key is written. An encoding failure exits
				' before Save, so a partly built document is never written.
				If Not BeginEnd.EncodeString(mcolSettings.GetValues(szKey)(0), szValue) Then
					Exit Function
				End If
				att.Value = szValue
				nde.Attributes.Append(att)

				nodeRoot.AppendChild(nde)
			Next

			objDoc.AppendChild(nodeRoot)
			' Overwrites the file the constructor reads, completing the round trip.
			objDoc.Save(szPath + "\KiwiPPC2000RD.config")
			pvteExportNameValueCollection = True

		Catch ex As Exception
			cErrorHandler.ApplicationErrorHandler("cSettings", "pvteExportNameValueCollection", ex.Message, True)

		End Try

	End Function

	Public Property WebserviceTimeOut() As Integer
		Get
			Dim sz As String

			Try
				sz = mcolSettings("WebserviceTimeout")
				If sz Is Nothing Then
					' Defaults to 30000 when the key is absent.
					sz = "30000"
				End If
			Catch ex As Exception
				sz = "30000"
			End Try

			Return CInt(sz)
		End Get

		Set(ByVal Value As Integer)
			' Allow a third party to set this property.
			mcolSettings("WebserviceTimeout") = Value.ToString
		End Set
	End Property

	Public Property AutoExportLocations() As Boolean
		Get
			Dim sz As String
			Try
				sz = mcolSettings("AutoExportLocations")
				If sz Is Nothing Then
					' Unlike most flags here, this one defaults to True ("1") when the key is
					' absent.
					sz = "1"
				End If
			Catch ex As Exception
				sz = "1"
			End Try
			Return CBool(sz)
		End Get
		Set(ByVal Value As Boolean)
			' Stores "-1" for True and "0" for False, and the getter's CBool reads both back.
			mcolSettings("AutoExportLocations") = CInt(Value).ToString
		End Set
	End Property

	Public Property AutoMessageCheck() As Boolean
		Get

			Dim sz As String
			Try
				sz = mcolSettings("AutoMessageCheck")
				If sz Is Nothing Then
					sz = "0"
				End If
			Catch ex As Exception
				sz = "0"
			End Try
			Return CBool(sz)
		End Get
		Set(ByVal Value As Boolean)
			mcolSettings("AutoMessageCheck") = CInt(Value).ToString
		End Set
	End Property

	Public Property ConnectionTimerInterval() As Integer
		Get
			Dim sz As String
			Try
				sz = mcolSettings("ConnectionTimerInterval")
				If sz Is Nothing Then
					' Defaults to 10 when the key is absent.
					sz = "10"
				End If
			Catch ex As Exception
				sz = "10"
			End Try
			Return CInt(sz)

		End Get

		Set(ByVal Value As Integer)
			mcolSettings("ConnectionTimerInterval") = Value.ToString
		End Set
	End Property

	Public Property OSDTimeInterval() As Integer
		Get
			Dim sz As String
			Try
				sz = mcolSettings("OSDTimeInterval")
				If sz Is Nothing Then
					' Defaults to 15000 when the key is absent.
					sz = "15000"
				End If
			Catch ex As Exception
				sz = "15000"
			End Try
			Return CInt(sz)
		End Get
		Set(ByVal Value As Integer)
			mcolSettings("OSDTimeInterval") = Value.ToString
		End Set
	End Property

	Public Property Scanner1() As cScanControl.eScanDevice
		Get
			Dim sz As String
			Try
				sz = mcolSettings("Scanner1")
				If sz Is Nothing Then
					sz = "0"
				End If
			Catch ex As Exception
				sz = "0"
			End Try
			' The stored integer is cast straight to eScanDevice, so a missing key maps to the
			' enum member whose value is 0.
			Return CType(CInt(sz), cScanControl.eScanDevice)
		End Get

		Set(ByVal Value As cScanControl.eScanDevice)
			' Set replaces every value under the key, unlike the Add used during import, so a key
			' that held duplicates ends up with a single value.
			mcolSettings.Set("Scanner1", CInt(Value).ToString)
		End Set
	End Property

	Public Property Scanner2() As cScanControl.eScanDevice
		Get
			Dim sz As String
			Try
				sz = mcolSettings("Scanner2")
				If sz Is Nothing Then
					sz = "0"
				End If
			Catch ex As Exception
				sz = "0"
			End Try
			Return CType(CInt(sz), cScanControl.eScanDevice)
		End Get
		Set(ByVal Value As cScanControl.eScanDevice)
			mcolSettings.Set("Scanner2", CInt(Value).ToString)
		End Set
	End Property

	Public Property WebserviceUrl() As String
		Get
			Dim szReturn As String

			Try
				' A missing key yields "" here, so callers never receive Nothing.
				szReturn = mcolSettings("WebserviceUrl")
				If szReturn Is Nothing Then
					szReturn = ""
				End If
			Catch ex As Exception
				szReturn = ""
			End Try

			Return szReturn
		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("WebserviceUrl", Value)
		End Set
	End Property

	Public Property LogonLastDatabaseConnection() As String
		Get
			Dim szReturn As String

			Try
				szReturn = mcolSettings("LogonLastDatabaseConnection")
				If szReturn Is Nothing Then
					szReturn = ""
				End If
			Catch ex As Exception
				szReturn = ""
			End Try

			Return szReturn
		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("LogonLastDatabaseConnection", Value)
		End Set
	End Property

	Public Property LogonLastUserName() As String
		Get
			Dim szReturn As String

			Try
				szReturn = mcolSettings("LogonLastUserName")
				If szReturn Is Nothing Then
					szReturn = ""
				End If
			Catch ex As Exception
				szReturn = ""
			End Try

			Return szReturn
		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("LogonLastUserName", Value)
		End Set
	End Property

	Dim szLogonLastPassword As String
	Public Property LogonLastPassword() As String
		Get
			' Kept only in this field and never put in the collection, so it is not saved and
			' starts empty in each new instance.
			LogonLastPassword = szLogonLastPassword
		End Get
		Set(ByVal Value As String)
			szLogonLastPassword = Value
		End Set
	End Property


	Public Property DatabaseClass() As Integer
		Get
			' Held in memory only; it does not come from the file.
			DatabaseClass = mnDatabaseClass
		End Get
		Set(ByVal value As Integer)
			mnDatabaseClass = value
		End Set
	End Property

	' Auto sync time with sever
	Public Property SyncTimeWithServer() As String
		Get
			Dim bTempValue As Boolean

			Try
				Dim szTempValue As String = mcolSettings("AutoSyncTimeWithServer")
				' A missing key passes Nothing to CBool, which throws, so an absent setting falls
				' into the catch and reads as True. The result is returned as the text "True" or
				' "False".
				bTempValue = CBool(szTempValue)

			Catch ex As Exception
				' Exception or disabled assumes true (ON).
				bTempValue = True

			End Try

			Return bTempValue.ToString

		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("AutoSyncTimeWithServer", Value)
		End Set
	End Property

	' OSD config settings
	Public Property UseOSD() As String
		Get
			Dim bTempValue As Boolean

			Try
				Dim szTempValue As String = mcolSettings("UseOSD")
				' As with SyncTimeWithServer, a missing or unparseable value makes this report
				' "True".
				bTempValue = CBool(szTempValue)

			Catch ex As Exception
				' Exception or disabled assumes true (ON).
				bTempValue = True

			End Try

			Return bTempValue.ToString

		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("UseOSD", Value)
		End Set
	End Property

	Public Property UsePalletEnquirySpeedLogger() As String
		Get
			Dim bTempValue As Boolean

			Try
				Dim szTempValue As String = mcolSettings("UsePalletEnquirySpeedLogger")
				' The empty catch leaves bTempValue at its default False, so a missing or
				' unparseable value reports "False".
				bTempValue = CBool(szTempValue)

			Catch ex As Exception

			End Try

			Return bTempValue.ToString

		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("UsePalletEnquirySpeedLogger", Value)
		End Set
	End Property

	Public Property SendPalletWhenLoadingOutByEnvelope() As String
		Get
			Dim bTempValue As Boolean

			Try
				Dim szTempValue As String = mcolSettings("SendPalletWhenLoadingOutByEnvelope")
				' A missing or unparseable value leaves bTempValue at its default False.
				bTempValue = CBool(szTempValue)

			Catch ex As Exception
				' Exception or disabled assumes false.

			End Try

			Return bTempValue.ToString

		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("SendPalletWhenLoadingOutByEnvelope", Value)
		End Set
	End Property

	Public Property UseWindowsTimer() As String
		Get
			Dim bTempValue As Boolean

			Try
				Dim sztempValue As String = mcolSettings("UseWindowsTimer")
				' Whatever string is stored is read back through CBool, so the setter must be
				' given text such as "True", "False" or a number.
				bTempValue = CBool(sztempValue)

			Catch ex As Exception
				' Exception or disabled assumes false.
				bTempValue = False

			End Try

			Return bTempValue.ToString

		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("UseWindowsTimer", Value)
		End Set
	End Property

	Public Property DraggableSip() As String
		Get
			Dim bTempValue As Boolean

			Try
				Dim szTempValue As String = mcolSettings("DraggableSip")
				' Any conversion failure, including a missing key, reports "False".
				bTempValue = CBool(szTempValue)

			Catch ex As Exception
				' Exception or disabled assumes false.
				bTempValue = False

			End Try

			Return bTempValue.ToString

		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("DraggableSip", Value)
		End Set
	End Property

	Public Property UserTimeout() As String
		Get
			Dim bTempValue As Boolean

			Try
				Dim sztempValue As String = mcolSettings("UserTimeout")
				' Reports only whether the timeout is enabled; the length comes from
				' UserTimeoutTime.
				bTempValue = CBool(sztempValue)

			Catch ex As Exception
				' Assume disabled on error.
				bTempValue = False

			End Try

			Return bTempValue.ToString

		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("UserTimeout", Value)
		End Set
	End Property

	Public Property UserTimeoutTime() As Integer
		Get
			Dim iTime As Integer
			Const DEFAULT_TIMEOUT As Integer = 15

			Try
				Dim szTimeout As String = mcolSettings("UserTimeoutTime")

				' Missing and non-numeric values both end at DEFAULT_TIMEOUT, the first through
				' this branch and the second through the catch.
				If szTimeout Is Nothing Then
					' Default timeout of 15 minutes
					iTime = DEFAULT_TIMEOUT
				Else
					iTime = CInt(szTimeout)
				End If

			Catch ex As Exception
				' Assume default timeout on error.
				iTime = DEFAULT_TIMEOUT
			End Try

			Return iTime

		End Get

		Set(ByVal Value As Integer)
			' Stored as decimal text, so the CInt in the getter reads it back unchanged.
			mcolSettings.Set("UserTimeoutTime", CStr(Value))
		End Set
	End Property

	Public Property UseCckReferenceNo() As String

		Get
			Dim bTempValue As Boolean

			Try
				Dim sztempValue As String = mcolSettings("UseCckReferenceNo")
				' A missing key throws inside CBool, so it reports "False".
				bTempValue = CBool(sztempValue)

			Catch ex As Exception
				' Exception or disabled assumes false.
				bTempValue = False
			End Try

			Return bTempValue.ToString

		End Get

		Set(ByVal Value As String)
			mcolSettings.Set("UseCckReferenceNo", Value)
		End Set

	End Property

	Public Property NewMessageSound() As String
		Get
			Dim bTempValue As Boolean

			Try
				Dim szTempValue As String = mcolSettings("NewMessageSound")
				' The catch leaves bTempValue at False, so a missing key reports "False".
				bTempValue = CBool(szTempValue)

			Catch ex As Exception
				' Exception or disabled assumes false.
			End Try

			Return bTempValue.ToString

		End Get
		Set(ByVal Value As String)
			mcolSettings.Set("NewMessageSound", Value)
		End Set
	End Property

	Public Property DisableRFIDMessages() As Boolean
		Get
			Dim bTempValue As Boolean

			Try
				Dim szTempValue As String = mcolSettings("DisableRFIDMessages")
				' Returns a real Boolean, unlike the string-typed flags above; any failure gives
				' False.
				bTempValue = CBool(szTempValue)

			Catch ex As Exception
				' Exception or disabled assumes false.
				bTempValue = False
			End Try

			Return bTempValue

		End Get
		Set(ByVal Value As Boolean)
			' CStr writes "True" or "False" rather than the "-1"/"0" used by the CInt-based
			' setters; CBool reads either form.
			mcolSettings.Set("DisableRFIDMessages", CStr(Value))
		End Set
	End Property

	Public Property OverrideLoadoutSecurity() As Boolean
		Get
			Dim bTempValue As Boolean

			Try
				Dim szTempValue As String = mcolSettings("OverrideLoadoutSecurity")
				' A missing or unparseable value disables the override by returning False.
				bTempValue = CBool(szTempValue)

			Catch ex As Exception
				' Exception or disabled assumes false.
				bTempValue = False
			End Try

			Return bTempValue

		End Get
		Set(ByVal Value As Boolean)
			mcolSettings.Set("OverrideLoadoutSecurity", CStr(Value))
		End Set
	End Property

	Public Property EnhancedLoadouts() As Boolean
		Get
			Dim sz As String
			Try
				sz = mcolSettings("EnhancedLoadouts")
				If sz Is Nothing Then
					' Defaults to False ("0") when the key is absent.
					sz = "0"
				End If
			Catch ex As Exception
				sz = "0"
			End Try
			Return CBool(sz)
		End Get
		Set(ByVal Value As Boolean)
			mcolSettings("EnhancedLoadouts") = CInt(Value).ToString
		End Set
	End Property

	Public Property LocationsShowScanWedge() As Boolean
		Get
			Dim sz As String
			Try
				sz = mcolSettings("LocationsShowScanWedge")
				' Defaults to False when the key is absent.
				If sz Is Nothing Then
					sz = "0"
				End If
			Catch ex As Exception
				sz = "0"
			End Try
			Return CBool(sz)
		End Get
		Set(ByVal Value As Boolean)
			mcolSettings("LocationsShowScanWedge") = CInt(Value).ToString
		End Set
	End Property

	Public Property IgnoreReworkCheck() As Boolean
		Get
			Dim sz As String
			Try
				sz = mcolSettings("IgnoreReworkCheck")
				' Defaults to False when the key is absent.
				If sz Is Nothing Then
					sz = "0"
				End If
			Catch ex As Exception
				sz = "0"
			End Try
			Return CBool(sz)
		End Get
		Set(ByVal Value As Boolean)
			mcolSettings("IgnoreReworkCheck") = CInt(Value).ToString
		End Set
	End Property

	Public Property IgnoreDatabase() As Boolean
		Get
			Try
				' A missing key makes CBool throw, and the catch returns False; mbIgnoreDatabase
				' plays no part in this value.
				Return CBool(mcolSettings("IgnoreDatabase"))
			Catch ex As Exception
				Return False
			End Try
		End Get
		Set(ByVal Value As Boolean)
			' Written as "True" or "False" text, which the getter's CBool reads back directly.
			mcolSettings("IgnoreDatabase") = CStr(Value)
		End Set
	End Property
End Class
