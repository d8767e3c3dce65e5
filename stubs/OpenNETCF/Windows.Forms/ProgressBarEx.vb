' Stands in for OpenNETCF.Windows.Forms.ProgressBarEx, GradiantDrawMode and ProgressBarExStyle
' (the owner-drawn progress bar of OpenNETCF).
' A Windows Forms Control that draws itself: the bar in BarColor over the share of the width that
' Value takes between Minimum and Maximum, a frame as BorderStyle says (FixedSingle in
' BorderColor), and the value as "n%" (ShowPercentValueText) or "n" (ShowValueText) in ForeColor.
' Value is kept between Minimum and Maximum: a value outside is taken as the nearer end rather
' than refused, so a battery reading of 255 ("unknown") shows a full bar.
' Only GradiantDrawMode.None and ProgressBarExStyle.Bar are used, so the bar is always one flat
' block; BarGradientColor and Step are kept but change nothing.

Imports System.Drawing
Imports System.Windows.Forms

Namespace OpenNETCF.Windows.Forms

    Public Enum GradiantDrawMode
        None = 0
    End Enum

    Public Enum ProgressBarExStyle
        Bar = 0
    End Enum

    Public Class ProgressBarEx
        Inherits Control

        Private mnMinimum As Integer = 0
        Private mnMaximum As Integer = 100
        Private mnValue As Integer = 0
        Private mnStep As Integer = 10
        Private mclrBar As Color = SystemColors.Highlight
        Private mclrBarGradient As Color = Color.White
        Private mclrBorder As Color = Color.Black
        Private meBorderStyle As BorderStyle = BorderStyle.FixedSingle
        Private meGradiantDrawMode As GradiantDrawMode = GradiantDrawMode.None
        Private meStyle As ProgressBarExStyle = ProgressBarExStyle.Bar
        Private mbShowPercentValueText As Boolean
        Private mbShowValueText As Boolean

        Public Sub New()
            MyBase.New()
            Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Minimum() As Integer
            Get
                Return mnMinimum
            End Get
            Set(ByVal Value As Integer)
                mnMinimum = Value
                If mnMaximum < mnMinimum Then mnMaximum = mnMinimum
                mnValue = Clamp(mnValue)
                Me.Invalidate()
            End Set
        End Property

        Public Property Maximum() As Integer
            Get
                Return mnMaximum
            End Get
            Set(ByVal Value As Integer)
                mnMaximum = Value
                If mnMinimum > mnMaximum Then mnMinimum = mnMaximum
                mnValue = Clamp(mnValue)
                Me.Invalidate()
            End Set
        End Property

        Public Property Value() As Integer
            Get
                Return mnValue
            End Get
            Set(ByVal Value As Integer)
                mnValue = Clamp(Value)
                Me.Invalidate()
            End Set
        End Property

        Public Property [Step]() As Integer
            Get
                Return mnStep
            End Get
            Set(ByVal Value As Integer)
                mnStep = Value
            End Set
        End Property

        Public Property BarColor() As Color
            Get
                Return mclrBar
            End Get
            Set(ByVal Value As Color)
                mclrBar = Value
                Me.Invalidate()
            End Set
        End Property

        Public Property BarGradientColor() As Color
            Get
                Return mclrBarGradient
            End Get
            Set(ByVal Value As Color)
                mclrBarGradient = Value
            End Set
        End Property

        Public Property BorderColor() As Color
            Get
                Return mclrBorder
            End Get
            Set(ByVal Value As Color)
                mclrBorder = Value
                Me.Invalidate()
            End Set
        End Property

        Public Property BorderStyle() As BorderStyle
            Get
                Return meBorderStyle
            End Get
            Set(ByVal Value As BorderStyle)
                meBorderStyle = Value
                Me.Invalidate()
            End Set
        End Property

        Public Property GradiantDrawmode() As GradiantDrawMode
            Get
                Return meGradiantDrawMode
            End Get
            Set(ByVal Value As GradiantDrawMode)
                meGradiantDrawMode = Value
            End Set
        End Property

        Public Property ProgressBarExStyle() As ProgressBarExStyle
            Get
                Return meStyle
            End Get
            Set(ByVal Value As ProgressBarExStyle)
                meStyle = Value
            End Set
        End Property

        Public Property ShowPercentValueText() As Boolean
            Get
                Return mbShowPercentValueText
            End Get
            Set(ByVal Value As Boolean)
                mbShowPercentValueText = Value
                Me.Invalidate()
            End Set
        End Property

        Public Property ShowValueText() As Boolean
            Get
                Return mbShowValueText
            End Get
            Set(ByVal Value As Boolean)
                mbShowValueText = Value
                Me.Invalidate()
            End Set
        End Property

        Private Function Clamp(ByVal nValue As Integer) As Integer
            If nValue < mnMinimum Then Return mnMinimum
            If nValue > mnMaximum Then Return mnMaximum
            Return nValue
        End Function

        ''' <summary>
        ''' Share of the range that Value has reached, 0 to 100 (0 when the range is empty).
        ''' </summary>
        Private Function Percent() As Integer
            If mnMaximum <= mnMinimum Then Return 0
            Return CInt(Math.Floor(100.0 * (mnValue - mnMinimum) / (mnMaximum - mnMinimum)))
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim rctInner As Rectangle = Me.ClientRectangle

            Using brBack As New SolidBrush(Me.BackColor)
                g.FillRectangle(brBack, rctInner)
            End Using
            If meBorderStyle <> BorderStyle.None Then rctInner.Inflate(-1, -1)

            Dim nRange As Integer = mnMaximum - mnMinimum
            If nRange > 0 AndAlso rctInner.Width > 0 Then
                Dim nWidth As Integer = CInt(CLng(rctInner.Width) * (mnValue - mnMinimum) \ nRange)
                If nWidth > 0 Then
                    Using brBar As New SolidBrush(mclrBar)
                        g.FillRectangle(brBar, rctInner.X, rctInner.Y, nWidth, rctInner.Height)
                    End Using
                End If
            End If

            Dim szText As String = Nothing
            If mbShowPercentValueText Then
                szText = Percent().ToString() & "%"
            ElseIf mbShowValueText Then
                szText = mnValue.ToString()
            End If
            If szText IsNot Nothing Then
                Using brText As New SolidBrush(Me.ForeColor), fmt As New StringFormat()
                    fmt.Alignment = StringAlignment.Center
                    fmt.LineAlignment = StringAlignment.Center
                    g.DrawString(szText, Me.Font, brText, New RectangleF(0, 0, Me.Width, Me.Height), fmt)
                End Using
            End If

            Select Case meBorderStyle
                Case BorderStyle.FixedSingle
                    Using pen As New Pen(mclrBorder)
                        g.DrawRectangle(pen, 0, 0, Me.Width - 1, Me.Height - 1)
                    End Using
                Case BorderStyle.Fixed3D
                    ControlPaint.DrawBorder3D(g, Me.ClientRectangle, Border3DStyle.Sunken)
            End Select
        End Sub

    End Class

End Namespace
