''' <summary>
''' A drawable control that records pen strokes as line segments and keeps a separate list for each
''' of three signature kinds, chosen by SignatureType. Mouse down starts a stroke. Each mouse move
''' adds a segment from the last point to the current one to the selected list and draws it straight
''' onto a background bitmap loaded from an embedded resource, so OnPaint only copies that bitmap to
''' the screen. The same SignatureType choice routes DrawSignature, Save, Load and Clear to one
''' list, so it must be set before calling them. GetBitmapDataSet exports all three lists at once.
''' </summary>
Public Class SignatureControl
    Inherits System.Windows.Forms.Control
#Region "Variables"
    Enum eSignatureType
        Driver = 0
        Prepared = 1
        PIPS = 2
    End Enum
    Private Structure LineToDraw
        Dim StartX As Integer
        Dim StartY As Integer
        Dim EndX As Integer
        Dim EndY As Integer
    End Structure
    ''' <summary>
    ''' Each list holds boxed LineToDraw values; which one mouse input and the file methods use
    ''' depends on SignatureType.
    ''' </summary>
    Private ptsDriver As New ArrayList
    Private ptsPrepared As New ArrayList
    Private ptsPIPS As New ArrayList
    Private BackGroundImage As Bitmap
    ''' <summary>
    ''' Graphics bound to BackGroundImage; strokes drawn through it become part of the bitmap that
    ''' OnPaint copies, and LoadBackgroundImage replaces it together with the bitmap.
    ''' </summary>
    Private GraphicsHandle As Graphics
    Private SignaturePen As New Pen(Color.Black)
    Private LastMouseCoordinates As Point
    ''' <summary>
    ''' True between mouse down and mouse up; only movement while it is set records segments.
    ''' </summary>
    Private CaptureMouseCoordinates As Boolean
    Private AppPath As String
    Private ImageFileName As String
    ''' <summary>
    ''' Separator that Save writes between the four numbers; Load splits on a literal comma, so the
    ''' two agree only while this stays a comma.
    ''' </summary>
    Private Delimiter As String = ","

    Private mbSignatureType As eSignatureType
    Property SignatureType() As eSignatureType
        Get
            Return mbSignatureType
        End Get
        Set(ByVal Value As eSignatureType)
            mbSignatureType = Value
        End Set
    End Property
#End Region

#Region "Shared Functions"
    Public Shared Function LoadImage(ByVal imageName As String) As Bitmap

        Dim asm As Reflection.Assembly = _
            System.Reflection.Assembly.GetExecutingAssembly()

        ' The resource name is IxnoLor plus a dot plus imageName, so "sign here.png" is looked up
        ' as "IxnoLor.sign here.png" and must match an embedded resource exactly.
        Return New Bitmap(asm.GetManifestResourceStream("IxnoLor." & imageName))

    End Function
#End Region

#Region "Control Overrides"
    'Must override OnPaint
    Protected Overrides Sub OnPaint(ByVal E As System.Windows.Forms.PaintEventArgs)
        ' The bitmap is created on first paint; strokes are already drawn into it, so painting is
        ' a single copy with no replay of the lists.
        LoadBackgroundImageIfInvalid()
        'Draw background
        E.Graphics.DrawImage(BackGroundImage, 0, 0)
    End Sub

    'Also override OnPaintBackground but give it an empty method body so
    'it no longer fires,  this way you can avoid the flicker
    Protected Overrides Sub OnPaintBackground(ByVal E As System.Windows.Forms.PaintEventArgs)

    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' A second press while a stroke is active is ignored, so the stroke's anchor point does
        ' not jump.
        If CaptureMouseCoordinates = True Then
            Exit Sub
        Else
            CaptureMouseCoordinates = True
            LastMouseCoordinates.X = e.X
            LastMouseCoordinates.Y = e.Y
        End If
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        CaptureMouseCoordinates = False
    End Sub
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If CaptureMouseCoordinates = False Then Exit Sub
        'capture coordinates() 
        Dim MyLine As New LineToDraw
        MyLine.StartX = LastMouseCoordinates.X
        MyLine.StartY = LastMouseCoordinates.Y
        MyLine.EndX = e.X
        MyLine.EndY = e.Y
        Select Case SignatureType
            Case eSignatureType.Driver
                ptsDriver.Add(MyLine)
            Case eSignatureType.PIPS
                ptsPIPS.Add(MyLine)
            Case eSignatureType.Prepared
                ptsPrepared.Add(MyLine)
        End Select
        ' Drawing into the bitmap rather than the screen keeps the stroke across repaints; this
        ' needs GraphicsHandle, which exists once OnPaint or Clear has loaded the background.
        GraphicsHandle.DrawLine(SignaturePen, MyLine.StartX, MyLine.StartY, MyLine.EndX, MyLine.EndY)
        ' Moving the anchor chains segments into one stroke: press at (10,10), then move to
        ' (12,15) and (14,18), and the list gets (10,10)-(12,15) and (12,15)-(14,18).
        LastMouseCoordinates.X = MyLine.EndX
        LastMouseCoordinates.Y = MyLine.EndY
        ' Invalidate makes OnPaint copy the updated bitmap; because OnPaintBackground is empty,
        ' nothing is erased first.
        Invalidate()
    End Sub
#End Region

    ''' <summary>
    ''' Replays every stored segment of the current SignatureType onto the bitmap, for example to
    ''' show lines read by Load; an empty list leaves the bitmap and screen unchanged.
    ''' </summary>
    Public Sub DrawSignature()
        Dim myLine As LineToDraw
        Dim AL As New ArrayList
        Dim i As Integer
        Try
            'set the corect arraylist
            Select Case SignatureType
                Case eSignatureType.Driver
                    AL = ptsDriver
                Case eSignatureType.PIPS
                    AL = ptsPIPS
                Case eSignatureType.Prepared
                    AL = ptsPrepared
            End Select
            If AL.Count < 1 Then Return
            For i = 0 To AL.Count - 1
                myLine = CType(AL(i), LineToDraw)
                GraphicsHandle.DrawLine(SignaturePen, myLine.StartX, myLine.StartY, myLine.EndX, myLine.EndY)
            Next
            Invalidate()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites FileName with one line per segment of the current SignatureType, such as
    ''' 10,10,12,15. With an empty list it returns before opening the file, so an existing file is
    ''' left as it was.
    ''' </summary>
    Public Sub Save(ByVal FileName As String)
        Dim myLine As LineToDraw
        Dim AL As New ArrayList
        Dim SW As System.IO.StreamWriter
        Dim i As Integer
        Try
            'set the corect arraylist
            Select Case SignatureType
                Case eSignatureType.Driver
                    AL = ptsDriver
                Case eSignatureType.PIPS
                    AL = ptsPIPS
                Case eSignatureType.Prepared
                    AL = ptsPrepared
            End Select
            If AL.Count < 1 Then Exit Sub
            SW = New System.IO.StreamWriter(FileName, False)
            For i = 0 To AL.Count - 1
                myLine = CType(AL(i), LineToDraw)
                SW.Write(myLine.StartX.ToString & Delimiter)
                SW.Write(myLine.StartY.ToString & Delimiter)
                SW.Write(myLine.EndX.ToString & Delimiter)
                SW.WriteLine(myLine.EndY.ToString)
            Next
            SW.Close()
        Catch ex As Exception
            ' Closes the writer before rethrowing so the file is not left open.
            If SW IsNot Nothing Then SW.Close()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds to dst three tables named Driver, PIPS and Prepared, in that order. Each has untyped,
    ''' therefore string, columns StartX, StartY, EndX and EndY, and one row per segment. dst must
    ''' already exist, and an empty list still gives an empty table.
    ''' </summary>
    Public Sub GetBitmapDataSet(ByRef dst As System.Data.DataSet)
        'builds a Dtaset containing the 3 arrays in table
        Dim dt As System.Data.DataTable
        Dim dtDriver As New System.Data.DataTable()
        Dim dtPIPS As New System.Data.DataTable()
        Dim dtPrepared As New System.Data.DataTable()
        Dim myLine As LineToDraw
        Dim AL As New ArrayList
        Dim dr As DataRow
        Dim i As Integer
        Dim j As Integer
        Try
            ' j maps 0 to Driver, 1 to Prepared and 2 to PIPS; each pass fills a scratch table and
            ' then copies it.
            For j = 0 To 2
                Select Case j
                    Case 0
                        dt = New System.Data.DataTable("Driver")
                        AL = ptsDriver
                    Case 2
                        dt = New System.Data.DataTable("PIPS")
                        AL = ptsPIPS
                    Case 1
                        dt = New System.Data.DataTable("Prepared")
                        AL = ptsPrepared
                End Select
                dt.Columns.Add("StartX")
                dt.Columns.Add("StartY")
                dt.Columns.Add("EndX")
                dt.Columns.Add("EndY")
                For i = 0 To AL.Count - 1
                    dr = dt.NewRow
                    myLine = CType(AL(i), LineToDraw)
                    dr.Item("StartX") = myLine.StartX.ToString
                    dr.Item("StartY") = myLine.StartY.ToString
                    dr.Item("EndX") = myLine.EndX.ToString
                    dr.Item("EndY") = myLine.EndY.ToString
                    dt.Rows.Add(dr)
                Next
                ' Clone copies only the schema and ImportRow copies each row, so the kept table is
                ' independent of dt and survives the Reset below.
                Select Case dt.TableName
                    Case "Driver"
                        dtDriver = dt.Clone()
                        Dim row As DataRow
                        For Each row In dt.Rows
                            dtDriver.ImportRow(row)
                        Next row
                    Case "PIPS"
                        dtPIPS = dt.Clone()
                        Dim row As DataRow
                        For Each row In dt.Rows
                            dtPIPS.ImportRow(row)
                        Next row
                    Case "Prepared"
                        dtPrepared = dt.Clone()
                        Dim row As DataRow
                        For Each row In dt.Rows
                            dtPrepared.ImportRow(row)
                        Next row
                End Select
                ' Reset removes dt's rows and columns; the next pass assigns a new table anyway.
                dt.Reset()
            Next
            dst.Tables.Add(dtDriver)
            dst.Tables.Add(dtPIPS)
            dst.Tables.Add(dtPrepared)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the current SignatureType's segments with those in FileName but only stores them;
    ''' DrawSignature must be called to show them.
    ''' </summary>
    Public Sub Load(ByVal FileName As String)
        Dim myLine As LineToDraw
        Dim AL As New ArrayList
        Dim vLine As String
        Dim SR As System.IO.StreamReader
        Dim vParams() As String

        Try
            'set the corect arraylist
            Select Case SignatureType
                Case eSignatureType.Driver
                    AL = ptsDriver
                Case eSignatureType.PIPS
                    AL = ptsPIPS
                Case eSignatureType.Prepared
                    AL = ptsPrepared
            End Select
            ' Reloads the blank background and empties the active list before reading, so earlier
            ' strokes of this type are dropped from both.
            Me.Clear(True, False)
            SR = New System.IO.StreamReader(FileName)
            ' Reading stops at the first line that does not give four integers, including the end
            ' of the file. Segments added before it are kept.
            Try
                Do
                    vLine = SR.ReadLine

                    myLine = New LineToDraw
                    ' "10,10,12,15" splits into StartX 10, StartY 10, EndX 12 and EndY 15.
                    vParams = Split(vLine, ",")
                    myLine.StartX = Integer.Parse(vParams(0).ToString)
                    myLine.StartY = Integer.Parse(vParams(1).ToString)
                    myLine.EndX = Integer.Parse(vParams(2).ToString)
                    myLine.EndY = Integer.Parse(vParams(3).ToString)
                    AL.Add(myLine)

                Loop Until vLine Is Nothing
            Catch ex As Exception

            End Try
            SR.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Empties all three lists but leaves the bitmap as drawn; Clear resets the image.
    ''' </summary>
    Public Sub ClearAll()
        ptsDriver.Clear()
        ptsPIPS.Clear()
        ptsPrepared.Clear()
    End Sub
    ''' <summary>
    ''' Always resets the bitmap to the blank background and repaints. With ClearCapturedLines True
    ''' and bNew False it also empties the current SignatureType's list; with bNew True only a new
    ''' local list is cleared, so the stored segments stay.
    ''' </summary>
    Public Sub Clear(ByVal ClearCapturedLines As Boolean, ByVal bNew As Boolean)
        Dim AL As New ArrayList
        Try
            LoadBackgroundImage()
            Invalidate()
            If ClearCapturedLines = False Then Exit Sub
            If bNew = False Then
                Select Case SignatureType
                    Case eSignatureType.Driver
                        AL = ptsDriver
                    Case eSignatureType.PIPS
                        AL = ptsPIPS
                    Case eSignatureType.Prepared
                        AL = ptsPrepared
                End Select
            End If
            AL.Clear()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub LoadBackgroundImageIfInvalid()
        Try
            If BackGroundImage Is Nothing Then LoadBackgroundImage()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Creates the new bitmap and its Graphics before disposing the old pair, so GraphicsHandle
    ''' never points at a disposed image. The old Graphics is disposed before the image it draws on.
    ''' </summary>
    Private Sub LoadBackgroundImage()
        Try
            Dim OldImage As Bitmap = BackGroundImage
            Dim OldGraphics As Graphics = GraphicsHandle
            BackGroundImage = LoadImage("sign here.png")
            GraphicsHandle = Graphics.FromImage(BackGroundImage)
            If OldGraphics IsNot Nothing Then OldGraphics.Dispose()
            If OldImage IsNot Nothing Then OldImage.Dispose()
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
