Public Class DeviceDateTime
    ''' <summary>
    ''' Imports SetLocalTime from coredll.dll, the Windows CE core library. ByRef hands the native
    ''' function the address of a SYSTEMTIME, and the Boolean it returns is its success flag.
    ''' </summary>
    Private Declare Function SetLocalTime Lib "coredll.dll" (ByRef time As SYSTEMTIME) As Boolean

    ''' <summary>
    ''' Mirrors the native SYSTEMTIME layout as eight consecutive 16-bit fields in the order year,
    ''' month, day of week, day, hour, minute, second and milliseconds. The native side reads the
    ''' fields by offset, so their order and Short widths must stay exactly as declared.
    ''' </summary>
    Private Structure SYSTEMTIME
        Public year As Short
        Public month As Short
        Public dayOfWeek As Short
        Public day As Short
        Public hour As Short
        Public minute As Short
        Public second As Short
        Public milliseconds As Short
    End Structure

    ''' <summary>
    ''' Writes fixed values into the Clock and Time registry keys. It has no return type and never
    ''' assigns a result, so callers always get Nothing. Any exception is caught and passed to the
    ''' error handler. The writes are not atomic: if opening or writing the Time key fails, the
    ''' Clock values written before it stay changed.
    ''' </summary>
    Public Function SetDeviceToNzTimeZone()
        ' Everything from building the buffers to the last Close runs inside this Try. Any
        ' failure, such as a missing key or a stored value of an unexpected type, ends the method
        ' at the Catch.
        Try

            ' TIME BINARY
            ' TIME as is found on Nokia/Symbol newer model as default
            Dim defaultTimeBuf(171) As Byte
            ' The buffer holds 172 bytes, because VB array bounds are inclusive and (171) means
            ' indices 0 to 171. Each index is assigned explicitly, and the whole array is written
            ' unchanged as the binary TimeZoneInformation value further down, so its length and
            ' byte order must be kept as they are.
            defaultTimeBuf(0) = 48
            defaultTimeBuf(1) = 253
            defaultTimeBuf(2) = 255
            defaultTimeBuf(3) = 255
            defaultTimeBuf(4) = 78
            defaultTimeBuf(5) = 0
            defaultTimeBuf(6) = 101
            defaultTimeBuf(7) = 0
            defaultTimeBuf(8) = 119
            defaultTimeBuf(9) = 0
            defaultTimeBuf(10) = 32
            defaultTimeBuf(11) = 0
            defaultTimeBuf(12) = 90
            defaultTimeBuf(13) = 0
            defaultTimeBuf(14) = 101
            defaultTimeBuf(15) = 0
            defaultTimeBuf(16) = 97
            defaultTimeBuf(17) = 0
            defaultTimeBuf(18) = 108
            defaultTimeBuf(19) = 0
            defaultTimeBuf(20) = 97
            defaultTimeBuf(21) = 0
            defaultTimeBuf(22) = 110
            defaultTimeBuf(23) = 0
            defaultTimeBuf(24) = 100
            defaultTimeBuf(25) = 0
            defaultTimeBuf(26) = 32
            defaultTimeBuf(27) = 0
            defaultTimeBuf(28) = 83
            defaultTimeBuf(29) = 0
            defaultTimeBuf(30) = 116
            defaultTimeBuf(31) = 0
            defaultTimeBuf(32) = 97
            defaultTimeBuf(33) = 0
            defaultTimeBuf(34) = 110
            defaultTimeBuf(35) = 0
            defaultTimeBuf(36) = 100
            defaultTimeBuf(37) = 0
            defaultTimeBuf(38) = 97
            defaultTimeBuf(39) = 0
            defaultTimeBuf(40) = 114
            defaultTimeBuf(41) = 0
            defaultTimeBuf(42) = 100
            defaultTimeBuf(43) = 0
            defaultTimeBuf(44) = 32
            defaultTimeBuf(45) = 0
            defaultTimeBuf(46) = 84
            defaultTimeBuf(47) = 0
            defaultTimeBuf(48) = 105
            defaultTimeBuf(49) = 0
            defaultTimeBuf(50) = 109
            defaultTimeBuf(51) = 0
            defaultTimeBuf(52) = 101
            defaultTimeBuf(53) = 0
            defaultTimeBuf(54) = 0
            defaultTimeBuf(55) = 0
            defaultTimeBuf(56) = 0
            defaultTimeBuf(57) = 0
            defaultTimeBuf(58) = 0
            defaultTimeBuf(59) = 0
            defaultTimeBuf(60) = 0
            defaultTimeBuf(61) = 0
            defaultTimeBuf(62) = 0
            defaultTimeBuf(63) = 0
            defaultTimeBuf(64) = 0
            defaultTimeBuf(65) = 0
            defaultTimeBuf(66) = 0
            defaultTimeBuf(67) = 0
            defaultTimeBuf(68) = 0
            defaultTimeBuf(69) = 0
            defaultTimeBuf(70) = 3
            defaultTimeBuf(71) = 0
            defaultTimeBuf(72) = 0
            defaultTimeBuf(73) = 0
            defaultTimeBuf(74) = 3
            defaultTimeBuf(75) = 0
            defaultTimeBuf(76) = 2
            defaultTimeBuf(77) = 0
            defaultTimeBuf(78) = 0
            defaultTimeBuf(79) = 0
            defaultTimeBuf(80) = 0
            defaultTimeBuf(81) = 0
            defaultTimeBuf(82) = 0
            defaultTimeBuf(83) = 0
            defaultTimeBuf(84) = 0
            defaultTimeBuf(85) = 0
            defaultTimeBuf(86) = 0
            defaultTimeBuf(87) = 0
            defaultTimeBuf(88) = 78
            defaultTimeBuf(89) = 0
            defaultTimeBuf(90) = 101
            defaultTimeBuf(91) = 0
            defaultTimeBuf(92) = 119
            defaultTimeBuf(93) = 0
            defaultTimeBuf(94) = 32
            defaultTimeBuf(95) = 0
            defaultTimeBuf(96) = 90
            defaultTimeBuf(97) = 0
            defaultTimeBuf(98) = 101
            defaultTimeBuf(99) = 0
            defaultTimeBuf(100) = 97
            defaultTimeBuf(101) = 0
            defaultTimeBuf(102) = 108
            defaultTimeBuf(103) = 0
            defaultTimeBuf(104) = 97
            defaultTimeBuf(105) = 0
            defaultTimeBuf(106) = 110
            defaultTimeBuf(107) = 0
            defaultTimeBuf(108) = 100
            defaultTimeBuf(109) = 0
            defaultTimeBuf(110) = 32
            defaultTimeBuf(111) = 0
            defaultTimeBuf(112) = 68
            defaultTimeBuf(113) = 0
            defaultTimeBuf(114) = 97
            defaultTimeBuf(115) = 0
            defaultTimeBuf(116) = 121
            defaultTimeBuf(117) = 0
            defaultTimeBuf(118) = 108
            defaultTimeBuf(119) = 0
            defaultTimeBuf(120) = 105
            defaultTimeBuf(121) = 0
            defaultTimeBuf(122) = 103
            defaultTimeBuf(123) = 0
            defaultTimeBuf(124) = 104
            defaultTimeBuf(125) = 0
            defaultTimeBuf(126) = 116
            defaultTimeBuf(127) = 0
            defaultTimeBuf(128) = 32
            defaultTimeBuf(129) = 0
            defaultTimeBuf(130) = 84
            defaultTimeBuf(131) = 0
            defaultTimeBuf(132) = 105
            defaultTimeBuf(133) = 0
            defaultTimeBuf(134) = 109
            defaultTimeBuf(135) = 0
            defaultTimeBuf(136) = 101
            defaultTimeBuf(137) = 0
            defaultTimeBuf(138) = 0
            defaultTimeBuf(139) = 0
            defaultTimeBuf(140) = 0
            defaultTimeBuf(141) = 0
            defaultTimeBuf(142) = 0
            defaultTimeBuf(143) = 0
            defaultTimeBuf(144) = 0
            defaultTimeBuf(145) = 0
            defaultTimeBuf(146) = 0
            defaultTimeBuf(147) = 0
            defaultTimeBuf(148) = 0
            defaultTimeBuf(149) = 0
            defaultTimeBuf(150) = 0
            defaultTimeBuf(151) = 0
            defaultTimeBuf(152) = 0
            defaultTimeBuf(153) = 0
            defaultTimeBuf(154) = 10
            defaultTimeBuf(155) = 0
            defaultTimeBuf(156) = 0
            defaultTimeBuf(157) = 0
            defaultTimeBuf(158) = 1
            defaultTimeBuf(159) = 0
            defaultTimeBuf(160) = 2
            defaultTimeBuf(161) = 0
            defaultTimeBuf(162) = 0
            defaultTimeBuf(163) = 0
            defaultTimeBuf(164) = 0
            defaultTimeBuf(165) = 0
            defaultTimeBuf(166) = 0
            defaultTimeBuf(167) = 0
            defaultTimeBuf(168) = 196
            defaultTimeBuf(169) = 255
            defaultTimeBuf(170) = 255
            defaultTimeBuf(171) = 255


            ' from Nokia/Symbol newer model - Microsoft Clock object
            Dim defaultClockBuf(35) As Byte
            ' This is a block of 36 bytes, indices 0 to 35, all set explicitly and stored as the
            ' binary AppInfo value under the Clock key. Change it only as a whole block.
            defaultClockBuf(0) = 1
            defaultClockBuf(1) = 0
            defaultClockBuf(2) = 0
            defaultClockBuf(3) = 0
            defaultClockBuf(4) = 95
            defaultClockBuf(5) = 0
            defaultClockBuf(6) = 0
            defaultClockBuf(7) = 0
            defaultClockBuf(8) = 34
            defaultClockBuf(9) = 1
            defaultClockBuf(10) = 0
            defaultClockBuf(11) = 0
            defaultClockBuf(12) = 0
            defaultClockBuf(13) = 0
            defaultClockBuf(14) = 0
            defaultClockBuf(15) = 0
            defaultClockBuf(16) = 0
            defaultClockBuf(17) = 0
            defaultClockBuf(18) = 0
            defaultClockBuf(19) = 0
            defaultClockBuf(20) = 157
            defaultClockBuf(21) = 1
            defaultClockBuf(22) = 0
            defaultClockBuf(23) = 0
            defaultClockBuf(24) = 34
            defaultClockBuf(25) = 1
            defaultClockBuf(26) = 0
            defaultClockBuf(27) = 0
            defaultClockBuf(28) = 0
            defaultClockBuf(29) = 0
            defaultClockBuf(30) = 0
            defaultClockBuf(31) = 0
            defaultClockBuf(32) = 0
            defaultClockBuf(33) = 0
            defaultClockBuf(34) = 0
            defaultClockBuf(35) = 0


            ' Change gmt_offset in HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Clock to -720
            Dim myKey As OpenNETCF.Win32.RegistryKey
            ' The key is opened writable, with True as the second argument, because every step
            ' below calls SetValue on this handle. If Nothing comes back, the next GetValue call
            ' throws, and control reaches the Catch before anything is written.
            myKey = OpenNETCF.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Clock", True)

            ' The current value is read before it is overwritten. If this CType conversion throws,
            ' the write on the next line does not happen.
            Dim GMT_OFFSET_Kind As OpenNETCF.Win32.RegistryValueKind = CType(myKey.GetValue("GMT_OFFSET"), OpenNETCF.Win32.RegistryValueKind)
            ' The value is written as a DWord, so the negative Integer is stored as its 32-bit
            ' two's-complement bit pattern.
            myKey.SetValue("GMT_OFFSET", -720, OpenNETCF.Win32.RegistryValueKind.DWord)

            ' from Nokia/Symbol newer model
            Dim AppInfoBuf() As Byte = CType(myKey.GetValue("AppInfo"), Byte())
            ' The CType to Byte() just above throws if AppInfo holds a non-binary value. In that
            ' case GMT_OFFSET has already been replaced, and this write and every later one are
            ' skipped.
            myKey.SetValue("AppInfo", defaultClockBuf, OpenNETCF.Win32.RegistryValueKind.Binary)

            Dim TZI_Kind As OpenNETCF.Win32.RegistryValueKind = CType(myKey.GetValue("TZIndex"), OpenNETCF.Win32.RegistryValueKind)
            ' TZIndex, Home and Visit are each read first and then stored as DWords. The values
            ' written are fixed, so calling the method twice leaves the key in the same state as
            ' calling it once.
            myKey.SetValue("TZIndex", 35, OpenNETCF.Win32.RegistryValueKind.DWord)

            Dim Home_Kind As OpenNETCF.Win32.RegistryValueKind = myKey.GetValue("Home")
            myKey.SetValue("Home", 95, OpenNETCF.Win32.RegistryValueKind.DWord)

            Dim Visit_Kind As OpenNETCF.Win32.RegistryValueKind = myKey.GetValue("Visit")
            myKey.SetValue("Visit", 95, OpenNETCF.Win32.RegistryValueKind.DWord)

            ' The handle is closed before the same variable is reused for the Time key. As a
            ' result, only one key handle is open at a time on this path.
            myKey.Close()

            ' Change TimeZoneInformation in HKEY_LOCAL_MACHINE\Time to New Zealand Standard Time
            myKey = OpenNETCF.Win32.Registry.LocalMachine.OpenSubKey("Time", True)

            ' from Nokia/Symbol newer model - TimeZoneInformation
            Dim TimeZoneInformationBuf() As Byte = CType(myKey.GetValue("TimeZoneInformation"), Byte())
            ' The existing value is read as Byte() first. A non-binary TimeZoneInformation
            ' therefore throws before this write, and the Time key keeps its old contents.
            myKey.SetValue("TimeZoneInformation", defaultTimeBuf, OpenNETCF.Win32.RegistryValueKind.Binary)

            myKey.Close()


        Catch ex As Exception
            ' Only ex.Message is handed over, together with literal class and method names. Those
            ' names must be kept in step if the method is renamed.
            cErrorHandler.ApplicationErrorHandler("DeviceDateTime", "SetDeviceToNzTimeZone", ex.Message, True)
        End Try
    End Function


    ''' <summary>
    ''' Builds a time zone from values fetched through gwebKiwi and applies it to the device. Like
    ''' the method above, it declares no return type and assigns no result, and its exceptions go to
    ''' the error handler. The bias is derived from the difference between two server timestamps.
    ''' </summary>
    Public Function SetDeviceTimeZone()
        Try


            ' get from web
            Dim SrvTimeZoneBias As Integer
            Dim tzi As OpenNETCF.Win32.TimeZoneInformation
            Dim dt As DateTime
            Dim standardName As String
            Dim daylightName As String
            Dim timeZoneUtcOffset As Integer

            ' retrieve server date info
            standardName = gwebKiwi.GetServerTimeZone
            dt = gwebKiwi.GetServerDateTime
            daylightName = gwebKiwi.GetServerTimeZoneDaylightName
            timeZoneUtcOffset = gwebKiwi.GetServerTimeZoneUtcOffset


            tzi = New OpenNETCF.Win32.TimeZoneInformation
            ' Bias is UTC minus local time, in minutes. For example, if the server reports local
            ' 12:00 and UTC 00:00 on the same day, then 00:00 − 12:00 = −12 h = −720. TotalMinutes
            ' is a Double, and storing it in the Integer rounds to the nearest minute. A few
            ' seconds between the two calls, such as −719.95, still gives −720.
            SrvTimeZoneBias = gwebKiwi.GetServerTimeZoneUTC.Subtract(dt).TotalMinutes

            tzi.Bias = SrvTimeZoneBias
            ' DaylightBias receives the same number as Bias. No transition dates are assigned
            ' here, so every field not set on tzi keeps whatever the new instance holds.
            tzi.DaylightBias = SrvTimeZoneBias
            tzi.DaylightName = daylightName
            tzi.StandardName = standardName
            ' Applies tzi to the device through OpenNETCF. Any exception from this call also ends
            ' at the Catch below.
            OpenNETCF.Win32.DateTimeEx.SetTimeZoneInformation(tzi)
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("DeviceDateTime", "SetDeviceTimeZone", ex.Message, True)
        End Try
    End Function

    ''' <summary>
    ''' Sets one registry value, DefaultLCID under HKEY_LOCAL_MACHINE\nls, to a fixed DWord. It has
    ''' the same return and error behaviour as the two methods above.
    ''' </summary>
    Public Function SetDeviceLocaleToNz()
        Try
            Dim myKey As OpenNETCF.Win32.RegistryKey
            ' The key is opened writable for the SetValue below. The read that follows is the
            ' first member call on the handle, so a Nothing result goes straight to the Catch.
            myKey = OpenNETCF.Win32.Registry.LocalMachine.OpenSubKey("nls", True)

            ' The value is read before the write, so a failed conversion stops the method without
            ' changing DefaultLCID.
            Dim DefaultLcid_Kind As OpenNETCF.Win32.RegistryValueKind = CType(myKey.GetValue("DefaultLCID"), OpenNETCF.Win32.RegistryValueKind)
            ' The decimal 5129 is stored as a DWord, which is 0x1409 in hexadecimal.
            myKey.SetValue("DefaultLCID", 5129, OpenNETCF.Win32.RegistryValueKind.DWord)
            myKey.Close()

        Catch ex As Exception
            ' Failures take the same reporting path as in the other two methods, with this
            ' method's name passed as the literal.
            cErrorHandler.ApplicationErrorHandler("DeviceDateTime", "SetDeviceLocaleToNz", ex.Message, True)
        End Try
    End Function

End Class
