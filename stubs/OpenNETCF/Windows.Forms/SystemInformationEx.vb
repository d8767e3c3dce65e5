' Stands in for OpenNETCF.Windows.Forms.SystemInformationEx, PowerStatus and BatteryChargeStatus
' (the device's battery reading in OpenNETCF).
' SystemInformationEx.PowerStatus reads the machine's battery from /sys/class/power_supply each
' time it is asked: the first supply of type "Battery" that powers the system (scope not
' "Device"), its capacity (or energy_now/energy_full, charge_now/charge_full) as the percentage and
' its status "Charging" as the Charging flag. High, Low and Critical follow the Windows battery
' flags: above 66%, below 33%, below 5%.
' A machine with no battery (or whose battery cannot be read) gives BatteryLifePercent 255 and
' BatteryChargeStatus Unknown, as Windows does for "unknown".

Imports System.IO

Namespace OpenNETCF.Windows.Forms

    <Flags()> _
    Public Enum BatteryChargeStatus
        High = 1
        Low = 2
        Critical = 4
        Charging = 8
        Unknown = 255
    End Enum

    ''' <summary>
    ''' One reading of the battery, taken when it was made.
    ''' </summary>
    Public Class PowerStatus

        Private ReadOnly mnBatteryLifePercent As Integer
        Private ReadOnly meBatteryChargeStatus As BatteryChargeStatus

        Friend Sub New(ByVal nBatteryLifePercent As Integer, ByVal eBatteryChargeStatus As BatteryChargeStatus)
            mnBatteryLifePercent = nBatteryLifePercent
            meBatteryChargeStatus = eBatteryChargeStatus
        End Sub

        ''' <summary>
        ''' 0 to 100, or 255 when unknown.
        ''' </summary>
        Public ReadOnly Property BatteryLifePercent() As Integer
            Get
                Return mnBatteryLifePercent
            End Get
        End Property

        Public ReadOnly Property BatteryChargeStatus() As BatteryChargeStatus
            Get
                Return meBatteryChargeStatus
            End Get
        End Property

    End Class

    Public NotInheritable Class SystemInformationEx

        Private Const POWER_SUPPLY_PATH As String = "/sys/class/power_supply"
        Private Const UNKNOWN_PERCENT As Integer = 255

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property PowerStatus() As PowerStatus
            Get
                Try
                    If Directory.Exists(POWER_SUPPLY_PATH) Then
                        ' The entries are links to the devices' folders, so files and folders are both read.
                        Dim aszSupplies() As String = Directory.GetFileSystemEntries(POWER_SUPPLY_PATH)
                        Array.Sort(aszSupplies, StringComparer.Ordinal)
                        For Each szSupply As String In aszSupplies
                            If pvteReadAttribute(szSupply, "type") <> "Battery" Then Continue For
                            If pvteReadAttribute(szSupply, "scope") = "Device" Then Continue For
                            Dim nPercent As Integer = pvteReadPercent(szSupply)
                            If nPercent < 0 Then Continue For
                            Return New PowerStatus(nPercent, pvteChargeStatus(nPercent, pvteReadAttribute(szSupply, "status")))
                        Next
                    End If
                Catch ex As Exception
                    ' An unreadable power_supply folder counts as no battery.
                End Try
                Return New PowerStatus(UNKNOWN_PERCENT, BatteryChargeStatus.Unknown)
            End Get
        End Property

        Private Shared Function pvteChargeStatus(ByVal nPercent As Integer, ByVal szStatus As String) As BatteryChargeStatus
            Dim eStatus As BatteryChargeStatus = 0
            If nPercent > 66 Then
                eStatus = BatteryChargeStatus.High
            ElseIf nPercent < 5 Then
                eStatus = BatteryChargeStatus.Critical
            ElseIf nPercent < 33 Then
                eStatus = BatteryChargeStatus.Low
            End If
            If szStatus = "Charging" Then eStatus = eStatus Or BatteryChargeStatus.Charging
            Return eStatus
        End Function

        ''' <summary>
        ''' The battery's charge in percent (0 to 100), or -1 when it cannot be read.
        ''' </summary>
        Private Shared Function pvteReadPercent(ByVal szSupply As String) As Integer
            Dim nValue As Long
            If Long.TryParse(pvteReadAttribute(szSupply, "capacity"), nValue) Then Return pvteLimit(nValue)

            Dim nNow, nFull As Long
            For Each szKind As String In New String() {"energy", "charge"}
                If Long.TryParse(pvteReadAttribute(szSupply, szKind & "_now"), nNow) AndAlso _
                   Long.TryParse(pvteReadAttribute(szSupply, szKind & "_full"), nFull) AndAlso nFull > 0 Then
                    Return pvteLimit(CLng(Math.Round(100.0 * nNow / nFull)))
                End If
            Next
            Return -1
        End Function

        Private Shared Function pvteLimit(ByVal nValue As Long) As Integer
            Return CInt(Math.Max(0L, Math.Min(100L, nValue)))
        End Function

        ''' <summary>
        ''' One sysfs attribute of a supply, trimmed; "" when it is missing or cannot be read.
        ''' </summary>
        Private Shared Function pvteReadAttribute(ByVal szSupply As String, ByVal szName As String) As String
            Try
                Dim szFile As String = Path.Combine(szSupply, szName)
                If Not File.Exists(szFile) Then Return ""
                Return File.ReadAllText(szFile).Trim()
            Catch ex As Exception
                Return ""
            End Try
        End Function

    End Class

End Namespace
