' Loads ReleaseNotes.txt from the executable's folder into an owner-drawn list, one row per line.
' Lines longer than MAXIMUM_SIZE characters are wrapped into word-based chunks. OpenForm runs the
' load under a wait cursor and then shows the form. Rows beginning with "Release" are drawn as
' bold headers on gray, and closing hides the form and raises Close_Form.
Imports System.IO
Imports System.Reflection
Imports OpenNETCF.Windows.Forms
Imports Microsoft.WindowsCE.Forms

Public Class ReleaseNotes
    Inherits System.Windows.Forms.Form

#Region " Declarations "
    Public Event Close_Form()
    ''' <summary>
    ''' Character count above which a line is split into several list rows.
    ''' </summary>
    Public Const MAXIMUM_SIZE As Int32 = 31
#End Region

#Region " Methods "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Sub OpenForm()
        Cursor.Current = Cursors.WaitCursor
        AddTextFileToListbox()
        Cursor.Current = Cursors.Default

        Show()
    End Sub

    '<Add file to listbox>
    Private Sub AddTextFileToListbox()
        Dim lineNew As String
        Dim sLine As String
        Dim sw As StreamReader

        lst.ShowLines = False

        Try
            Dim apppath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
            sw = New StreamReader(apppath & "\ReleaseNotes.txt")
            ' Reading ends when ReadLine returns Nothing. Any exception leaves the rows already
            ' added in place, and Finally closes the reader.
            Do
                sLine = sw.ReadLine
                For Each lineNew In ResizeOversizeLines(sLine)
                    'Add the read line to listbox
                    lst.Items.Add(lineNew)
                Next

            Loop Until (sLine Is Nothing)

        Catch ex As Exception
        Finally
            If sw IsNot Nothing Then sw.Close()
        End Try
    End Sub
    '</Add file to listbox>

    Private Function ResizeOversizeLines(ByVal szLine As String) As Collection
        Dim newLine As New Collection
        Dim tmpStr As String = ""
        Dim endChrPst As Int32 = 0
        Dim lineLen As Int32 = szLine.Length

        If lineLen > MAXIMUM_SIZE Then
            ' Split with no delimiter breaks on spaces. endChrPst indexes the next word still to
            ' place, so restarting the Do resumes after the chunk just emitted.
            Dim tmpArray As String() = Split(szLine)
            Do
                tmpStr = ""
                For x As Int32 = endChrPst To tmpArray.GetUpperBound(0)
                    Try
                        ' Or and And evaluate both sides, so tmpArray(x + 1) is read even for the
                        ' first word. On the last word it is out of range, and the Catch appends
                        ' that word and emits the final chunk. Every chunk starts with a space.
                        If tmpStr.Length = 0 Or (tmpStr.Length < MAXIMUM_SIZE And tmpStr.Length + tmpArray(x + 1).Length < MAXIMUM_SIZE) Then
                            tmpStr = tmpStr + " " + tmpArray(x)
                            endChrPst += 1
                        Else
                            newLine.Add(tmpStr)
                            Continue Do
                        End If
                    Catch ex As Exception
                        tmpStr = tmpStr + " " + tmpArray(x)
                        newLine.Add(tmpStr)
                    End Try
                Next
                Exit Do
            Loop
        Else
            newLine.Add(szLine)
        End If
        Return newLine
    End Function


#End Region

#Region " Listbox "
    Private Sub lst_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles lst.DrawItem
        Dim sfont As Font
        ' Rows whose first seven characters are "Release" are headers.
        If StrComp(Mid(lst.Items(e.Index).ToString, 1, 7), "Release") = 0 Then
            e.DrawBackground(Color.LightGray)
            sfont = New Font(Me.Font.Name, Me.Font.Size, FontStyle.Bold)
        Else
            e.DrawBackground(Color.White)
            sfont = Me.Font
        End If
        Using brush As New SolidBrush(Color.Black)
            e.Graphics.DrawString(lst.Items(e.Index).ToString, sfont, brush, e.Bounds.X + 2, e.Bounds.Y)
        End Using
        ' Only the bold font created here is disposed; the form's own font is kept.
        If sfont IsNot Me.Font Then sfont.Dispose()
    End Sub
#End Region

#Region "Buttons"
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Hide rather than Close keeps this instance, so OpenForm can show it again.
        Hide()
        RaiseEvent Close_Form()
    End Sub
#End Region

End Class
