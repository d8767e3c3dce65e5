' Stands in for OpenNETCF.Windows.Forms.GroupBox (the Compact Framework group box of OpenNETCF).
' A Windows Forms GroupBox that also takes a BorderStyle: FixedSingle draws a one-pixel frame in
' ForeColor, Fixed3D an etched frame, None no frame. With a Text the frame starts half a line down
' and the caption sits on it; without one (OnScreenData) the frame runs round the whole box.
' Only what the program uses is here: New, BorderStyle, and what GroupBox already has.

Imports System.Drawing
Imports System.Windows.Forms

Namespace OpenNETCF.Windows.Forms

    Public Class GroupBox
        Inherits Global.System.Windows.Forms.GroupBox

        Private meBorderStyle As BorderStyle = BorderStyle.FixedSingle

        Public Property BorderStyle() As BorderStyle
            Get
                Return meBorderStyle
            End Get
            Set(ByVal Value As BorderStyle)
                meBorderStyle = Value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Draws the frame and caption itself in place of the theme's group box.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim szCaption As String = Me.Text
            Dim sizCaption As SizeF = SizeF.Empty
            Dim nTop As Integer = 0

            If Not String.IsNullOrEmpty(szCaption) Then
                sizCaption = g.MeasureString(szCaption, Me.Font)
                nTop = CInt(sizCaption.Height / 2)
            End If

            Dim rctFrame As New Rectangle(0, nTop, Me.Width - 1, Me.Height - 1 - nTop)
            Select Case meBorderStyle
                Case BorderStyle.FixedSingle
                    Using pen As New Pen(Me.ForeColor)
                        g.DrawRectangle(pen, rctFrame)
                    End Using
                Case BorderStyle.Fixed3D
                    ControlPaint.DrawBorder3D(g, New Rectangle(0, nTop, Me.Width, Me.Height - nTop), Border3DStyle.Etched)
            End Select

            If Not String.IsNullOrEmpty(szCaption) Then
                Dim rctCaption As New RectangleF(6, 0, sizCaption.Width, sizCaption.Height)
                Using brBack As New SolidBrush(Me.BackColor), brText As New SolidBrush(Me.ForeColor)
                    g.FillRectangle(brBack, rctCaption)
                    g.DrawString(szCaption, Me.Font, brText, rctCaption.Location)
                End Using
            End If
        End Sub

    End Class

End Namespace
