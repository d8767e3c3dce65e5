Imports System.Reflection
Imports System.Windows.Forms
Imports IxnoLor

''' <summary>
''' Answers the modal dialogs that the program opens while a test drives it (message boxes, the
''' error form, and any form the test names), and keeps their texts. Message boxes are answered
''' with the next of the given button texts ("Yes", "No", ...), or their first button.
''' </summary>
Public Class cDialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly mcolAnswers As Queue(Of String)
    Private ReadOnly mcolHandlers As New Dictionary(Of Type, Action(Of Form))
    Private WithEvents mtmr As New Timer With {.Interval = 50}

    Public Sub New(ParamArray szAnswers() As String)
        mcolAnswers = New Queue(Of String)(szAnswers)
        mtmr.Start()
    End Sub

    ''' <summary>
    ''' What to do when a modal form of type T opens.
    ''' </summary>
    Public Sub OnForm(Of T As Form)(ByVal objAction As Action(Of T))
        mcolHandlers(GetType(T)) = Sub(frm) objAction(CType(frm, T))
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return String.Join(" | ", Messages)
        End Get
    End Property

    Private Sub mtmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmr.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not frm.Modal OrElse Not frm.Visible Then Continue For
            If frm.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)))
                Dim objButtons() As Button = CType(frm.GetType().GetField("buttons", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm), Button())
                Dim szAnswer As String = If(mcolAnswers.Count > 0, mcolAnswers.Dequeue(), Nothing)
                Dim btn As Button = If(objButtons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = szAnswer), objButtons(0))
                btn.PerformClick()
            ElseIf TypeOf frm Is ErrorForm Then
                Messages.Add(CType(frm, ErrorForm).ErrorMessage)
                frm.Close()
            ElseIf mcolHandlers.ContainsKey(frm.GetType()) Then
                Dim objAction As Action(Of Form) = mcolHandlers(frm.GetType())
                mcolHandlers.Remove(frm.GetType())
                objAction(frm)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mtmr.Dispose()
    End Sub

End Class
