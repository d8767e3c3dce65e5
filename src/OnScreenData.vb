' Shows a bordered panel with two percentage bars, one for wireless signal strength and one for
' battery life, placed at a screen position chosen by the form that hosts it. The constructor
' creates the timer first and then lays out the controls, and it starts the timer only when the
' configured interval is positive. Each timer tick runs UpdateOSD, which reads the radio or
' network adapter and the power status, sets both bars and colours them by level. If a refresh
' throws, the timer is switched off, and it is also switched off when the panel is disposed.
Imports Symbol.WirelessLAN

Public Class OnScreenData

    Inherits OpenNETCF.Windows.Forms.GroupBox

    ''' <summary>
    ''' Selects the panel's location and any extra width in InitializeControls; eREPACKON and
    ''' eREPACKOFF share one position.
    ''' </summary>
    Public Enum eFORM
        eMAIN
        eLOCATIONS
        eREPACKON
        eREPACKOFF
        eCV30MAIN
        eVC5090MAIN
        eVC5090LOCATIONS
        eMESSAGEDISPLAY
        eENQUIRYLITE
        eTempRecord
    End Enum

    Private WithEvents mtmr As System.Windows.Forms.Timer

    'Position of Form
    Private LABEL_SIZE As Size = New Size(96, 16)
    ''' <summary>
    ''' Top-left offsets within the hosting form; several are (0,0) and differ only in name.
    ''' </summary>
    Private MAIN_FORM_POSITION As Point = New Point(0, 0)
    Private LOCATIONS_POSITION As Point = New Point(0, 37)
    Private REPACK_POSITION As Point = New Point(0, 111)
    Private CV30_MAIN_FORM_POSITION As Point = New Point(0, 0)
    Private VC5090_MAIN_FORM_POSITION As Point = New Point(0, 26)
    Private VC5090_LOCATIONS_POSITION As Point = New Point(0, 78)
    Private MESSAGE_DISPLAY_POSITION As Point = New Point(0, 0)
    Private ENQUIRYLITE As Point = New Point(0, 0)
    Private TEMP_RECORD As Point = New Point(0, 0)

    ''' <summary>
    ''' Both bars are given a Maximum of 100, so every value written to them is treated as a
    ''' percentage.
    ''' </summary>
    Private mprgSignalStrength As New OpenNETCF.Windows.Forms.ProgressBarEx
    Private mprgBatteryLife As New OpenNETCF.Windows.Forms.ProgressBarEx
    Private mlblSignalStrength As New Label
    Private mlblBatteryLife As New Label

    ''' <summary>
    ''' Creates mtmr before InitializeControls because that method sets the timer's interval. A
    ''' failed layout is passed to ApplicationErrorHandler, and the object is still constructed.
    ''' </summary>
    Public Sub New(ByVal lForm As eFORM)
        MyBase.New()
        Dim szErrorMessage As String = ""
        mtmr = New System.Windows.Forms.Timer
        If Not InitializeControls(lForm, szErrorMessage) Then
            ApplicationErrorHandler("OnScreenData", "New", szErrorMessage, True)
        End If
    End Sub

    ''' <summary>
    ''' Returns False on any exception and passes the message back through szErrorMessage. mtmr is
    ''' created by the constructor before this runs.
    ''' </summary>
    Private Function InitializeControls(ByVal lForm As eFORM, ByRef szErrorMessage As String) As Boolean

        ' Layouts without a specific width keep these at zero, so the panel is 224 pixels wide
        ' with 104-pixel bars.
        Dim lExtraPixels As Integer = 0
        Dim lBarExtra As Integer = 0
        Try

            Select Case lForm
                Case eFORM.eMAIN
                    Me.Location = MAIN_FORM_POSITION
                Case eFORM.eLOCATIONS
                    Me.Location = LOCATIONS_POSITION
                Case eFORM.eREPACKON, eFORM.eREPACKOFF
                    Me.Location = REPACK_POSITION
                Case eFORM.eCV30MAIN
                    Me.Location = CV30_MAIN_FORM_POSITION
                    lExtraPixels = 88
                    lBarExtra = 88
                Case eFORM.eVC5090MAIN
                    Me.Location = VC5090_MAIN_FORM_POSITION
                    lExtraPixels = 22
                    lBarExtra = 22
                Case eFORM.eVC5090LOCATIONS
                    Me.Location = VC5090_LOCATIONS_POSITION
                    lExtraPixels = 10
                    lBarExtra = 10
                Case eFORM.eMESSAGEDISPLAY
                    Me.Location = MESSAGE_DISPLAY_POSITION
                Case eFORM.eENQUIRYLITE
                    Me.Location = ENQUIRYLITE
                Case eFORM.eTempRecord
                    Me.Location = TEMP_RECORD
            End Select

            ' Bars start at x=116 and are 104+extra wide, so they end 4 pixels short of the right
            ' edge. For example, eCV30MAIN gives a 312-pixel panel with 192-pixel bars ending at
            ' 308.
            Me.Size = New Size(224 + lBarExtra, 44)
            Me.BackColor = Color.White
            Me.BorderStyle = BorderStyle.FixedSingle
            Me.mlblSignalStrength.Text = "Signal Strength :"
            Me.mlblBatteryLife.Text = "Battery Life :"
            Me.mlblSignalStrength.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold)
            Me.mlblBatteryLife.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold)
            Me.mlblSignalStrength.Location = New Point(4, 4)
            Me.mlblBatteryLife.Location = New Point(4, 24)
            Me.mlblSignalStrength.Size = LABEL_SIZE
            Me.mlblBatteryLife.Size = LABEL_SIZE
            Me.mprgSignalStrength.Location = New Point(116, 4)
            Me.mprgBatteryLife.Location = New Point(116, 24)
            Me.mprgSignalStrength.Size = New Size(104 + lExtraPixels, 16)
            Me.mprgBatteryLife.Size = New Size(104 + lExtraPixels, 16)
            Me.mprgSignalStrength.ShowPercentValueText = True
            Me.mprgBatteryLife.ShowPercentValueText = True
            Me.mprgSignalStrength.Maximum = 100
            Me.mprgBatteryLife.Maximum = 100
            Me.Controls.Add(Me.mlblSignalStrength)
            Me.Controls.Add(Me.mlblBatteryLife)
            Me.Controls.Add(Me.mprgSignalStrength)
            Me.Controls.Add(Me.mprgBatteryLife)
            ' With an interval of zero or less the timer stays off, and the bars stay empty unless
            ' the timer is enabled through the Timer property.
            If gobjSetting.OSDTimeInterval > 0 Then
                Me.mtmr.Interval = gobjSetting.OSDTimeInterval
                Me.mtmr.Enabled = True
            End If

            ' Reached only when no exception occurred. Otherwise the function keeps its default
            ' False and szErrorMessage holds the message.
            InitializeControls = True

        Catch ex As Exception
            szErrorMessage = ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Because mtmr is declared WithEvents, assigning a new timer here moves the Tick handler to
    ''' it.
    ''' </summary>
    Public Property Timer() As System.Windows.Forms.Timer
        Get
            Return mtmr
        End Get
        Set(ByVal Value As System.Windows.Forms.Timer)
            mtmr = Value
        End Set
    End Property

    Private Sub Tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmr.Tick
        Call UpdateOSD()
    End Sub

    Private Sub UpdateOSD()

        Dim lValue As Integer = 0
        Dim lColor As New Color
        Dim objSysInfo As OpenNETCF.Windows.Forms.SystemInformationEx
        Try

            ' lValue is declared outside the loop, so the last adapter processed decides the
            ' signal bar. With no adapters, the bar keeps its previous value.
            For Each tmpAdapter As OpenNETCF.Net.Adapter In OpenNETCF.Net.Networking.GetAdapters
                Dim iSignalStrength As Integer = 0
                ' On VC5090 devices the radio's own percentage is used and the loop ends after the
                ' first adapter, so no decibel conversion takes place.
                If gobjSetting.IsVC5090 = True Then

                    Dim vc5090Radio As Radio = New Radio
                    iSignalStrength = vc5090Radio.Signal.Percent
                    mprgSignalStrength.Value = iSignalStrength
                    Exit For

                End If
                'PDA
                iSignalStrength = tmpAdapter.SignalStrengthInDecibels
                ' A reading of zero skips the conversion, and lValue keeps whatever it held before
                ' (0 on the first adapter).
                If iSignalStrength = 0 Then
                Else
                    If iSignalStrength > -48 Then
                        iSignalStrength = -48
                    End If
                    If iSignalStrength < -100 Then
                        iSignalStrength = -100
                    End If

                    ' Maps the clamped range of -100 to -48 dB onto 0 to 100. For example, -74
                    ' gives |-26|=26, then 2600/52=50, then 100-50=50%. -48 gives 100% and -100
                    ' gives 0%.
                    lValue = iSignalStrength + 48
                    If lValue < 0 Then lValue = lValue * -1
                    lValue = lValue * 100
                    lValue = CInt(lValue / 52)
                    lValue = 100 - lValue
                End If
                mprgSignalStrength.Value = lValue

            Next
            Me.mprgBatteryLife.Value = OpenNETCF.Windows.Forms.SystemInformationEx.PowerStatus.BatteryLifePercent

            ' Matches only Charging alone or exactly Charging combined with High. Any other flag
            ' combination shows the normal label.
            If OpenNETCF.Windows.Forms.SystemInformationEx.PowerStatus.BatteryChargeStatus = OpenNETCF.Windows.Forms.BatteryChargeStatus.Charging Or _
               OpenNETCF.Windows.Forms.SystemInformationEx.PowerStatus.BatteryChargeStatus = (OpenNETCF.Windows.Forms.BatteryChargeStatus.Charging Or OpenNETCF.Windows.Forms.BatteryChargeStatus.High) Then
                Me.mlblBatteryLife.Text = "Battery is Charging"
            Else
                Me.mlblBatteryLife.Text = "Battery Life :"
            End If

            ' Bar colours: 25 or less is red, 26 to 49 is yellow, and 50 or more is light green
            ' for battery or blue for signal.
            Select Case Me.mprgBatteryLife.Value
                Case Is <= 25 : lColor = Color.Red
                Case Is > 25
                    If Me.mprgBatteryLife.Value >= 50 Then
                        lColor = Color.LightGreen
                    Else : lColor = Color.Yellow
                    End If
            End Select
            Me.mprgBatteryLife.BarColor = lColor

            Select Case Me.mprgSignalStrength.Value
                Case Is <= 25 : lColor = Color.Red
                Case Is > 25
                    If Me.mprgSignalStrength.Value >= 50 Then
                        lColor = Color.Blue
                    Else : lColor = Color.Yellow
                    End If
            End Select
            Me.mprgSignalStrength.BarColor = lColor


        Catch ex As Exception
            ' Any failure during a refresh stops all later refreshes until the timer is enabled
            ' again.
            Me.mtmr.Enabled = False
        Finally
            objSysInfo = Nothing
            lColor = Nothing
        End Try
    End Sub

    '*******************************************************************************
    'Dispose
    '*******************************************************************************
    Private Sub OnScreenData_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        ' Stops ticks from calling UpdateOSD on controls that have already been disposed.
        Me.mtmr.Enabled = False

    End Sub

End Class
