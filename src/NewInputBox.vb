''' <summary>
''' Input prompt of ConditionChecking (reference number, QC PIN): returns what was typed, or ""
''' when the user cancels.
''' </summary>
Partial Public Class NewInputBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Overloads Function ShowDialog(ByVal szPrompt As String, ByVal szTitle As String, ByVal szDefault As String) As String
        lblPrompt.Text = szPrompt
        Me.Text = szTitle
        txtInput.Text = szDefault
        If MyBase.ShowDialog() = DialogResult.OK Then
            Return txtInput.Text
        End If
        Return ""
    End Function

End Class
