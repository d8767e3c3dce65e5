Imports System.Data.SqlServerCe
Partial Public Class Last20Transactions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private mdatLast20Transactions As DataTable
    Private mbHasBeenResized As Boolean = False
    ''' <summary>
    ''' Shows the table modally in the grid. The CV30 layout is applied before FormatGrid because
    ''' column widths come from the grid's current width. With the 304-wide CV30 grid, Pallet and
    ''' Date get 77, Row, Col and Hei get 38, and other columns get 51.
    ''' </summary>
    Public Sub OpenForm(ByRef dat As DataTable, Optional ByVal bRoomRowOnly As Boolean = False)

        If BeginEnd.gobjSetting.IsCV30 Then
            CV30Last20Transactions()
        End If
        FormatGrid(dat, Me.DataGrid1)
        Me.DataGrid1.DataSource = dat
        ' Hiding sets width 0 on the styles mapped to Col and Hei, so the table needs columns
        ' captioned that way.
        If bRoomRowOnly Then
            Me.DataGrid1.TableStyles(0).GridColumnStyles("Col").Width = 0
            Me.DataGrid1.TableStyles(0).GridColumnStyles("Hei").Width = 0
        End If

        ' The flag limits the CV31 resize to once per form instance, even if OpenForm is called
        ' again.
        If BeginEnd.gobjSetting.IsCV31 AndAlso Not mbHasBeenResized Then
            RadSqlHelper.ResizeScreenForCV31(Me, False, 0, 0, False)
            mbHasBeenResized = True
        End If

        Me.ShowDialog()
    End Sub

    Private Sub CV30Last20Transactions()
        Dim pnt As System.Drawing.Point
        Dim siz As System.Drawing.Size

        siz.Width = 328
        siz.Height = 216
        Me.Size = siz
        siz.Width = 304
        siz.Height = 144
        DataGrid1.Size = siz

        pnt.X = 240
        pnt.Y = 160
        btnClose.Location = pnt

    End Sub

    Private Sub FormatGrid(ByVal dt As DataTable, ByVal grd As DataGrid)
        '
        ' Format the grid.
        '
        Dim tabstyCust As New DataGridTableStyle
        With tabstyCust
            ' Matching the table name lets the grid apply this style to the bound table.
            .MappingName = dt.TableName
        End With

        Dim col As DataColumn
        For Each col In dt.Columns

            Dim colstyCustNo As New DataGridTextBoxColumn
            With colstyCustNo
                Select Case col.ColumnName
                    Case "Pallet", "Date"
                        .Width = grd.Width / 4 + 1
                    Case "Row", "Col", "Hei"
                        .Width = grd.Width / 8
                    Case Else
                        .Width = grd.Width / 6
                End Select

                ' Caption defaults to ColumnName when unset, so this normally maps to the column
                ' itself.
                .MappingName = col.Caption
                .HeaderText = col.Caption
            End With
            tabstyCust.GridColumnStyles.Add(colstyCustNo)

        Next

        ' Clearing leaves a single style, the one OpenForm reaches as TableStyles(0).
        grd.TableStyles.Clear()
        grd.TableStyles.Add(tabstyCust)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
