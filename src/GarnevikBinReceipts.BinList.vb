' Drives the bin list and batch processing tabs of the bin receipts form, working against the
' local SQL CE database through BeginEnd.gcnn. Choosing a docket in cmbBinListDockets loads its
' bins into grdBinList, and the row count there decides which delete buttons are enabled. Deleting
' a bin reads its ID from the DataTable bound to grdBinList and updates the counts and tab
' captions of matching entries in mcolTruckDockets. Deleting a docket removes it from the
' database, from the combobox and from its truck docket tab. Processing needs a network
' connection; it then builds a file for each chosen docket, sends it through the gateway and
' finally purges both receipt tables.
#Region " Namespace Imports "

Imports System.Data.Common
Imports System.Data.SqlServerCe
Imports System.Text
Imports Microsoft.WindowsCE.Forms
Imports IxnoLor.GatewayClass
Imports IxnoLor.localhost1

#End Region

Partial Public Class GarnevikBinReceipts
    Inherits System.Windows.Forms.Form

#Region " Class Level Variables "

#End Region

#Region " Controls "

#End Region

#Region " Tab1 Code "

#End Region

#Region " Tab 2 Code "

#Region " Generic Functions for Tab 2 "

    ''' <summary>
    ''' Fills grdBinList with the bins of one docket and copies the row count into the count box.
    ''' When bins are present only bin delete is enabled; when there are none only docket delete is.
    ''' On any exception it puts the message in szErrorMessage, and Exit Function leaves the default
    ''' result False.
    ''' </summary>
    Private Function pvteGetBinListByDocketNumber(ByVal lDocketID As Long, ByRef szErrorMessage As String) As Boolean
        Dim sqlAdapter As New SqlCeDataAdapter
        Dim sqlCommand As SqlCeCommand
        Dim dt As New DataTable
        Try
            sqlCommand = BeginEnd.gcnn.CreateCommand
            With sqlCommand
                ' The ID is joined into the SQL as a number. Column order matters: pvteDeleteBin
                ' reads column 0 as the bin ID and column 1 as the bin number.
                .CommandText = "SELECT fldGarnevikBinReceiptsBinID, fldBinNumber , fldBinType, fldBinPickDate " & _
                " FROM tblGarnevikBinReceiptsBin WHERE fldDocketID =" & lDocketID
            End With
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(dt)

            ' Add the styles
            RadSqlHelper.FormatGrid(dt, Me.grdBinList)
            Me.grdBinList.DataSource = dt
            Me.txtBinListBinCount.Text = dt.Rows.Count.ToString
            ' Tested after DataSource is set, so the button states follow the newly bound table.
            If Me.grdBinList.VisibleRowCount > 0 Then
                Me.btnBinListDelete.Enabled = True
                Me.btnBinListDeleteDocket.Enabled = False
            Else
                Me.btnBinListDelete.Enabled = False
                Me.btnBinListDeleteDocket.Enabled = True
            End If
            Return True
        Catch exSQL As Exception
            szErrorMessage = exSQL.Message
            Exit Function
        Finally
            ' Runs on success and on failure. The command is checked for Nothing because
            ' CreateCommand may have thrown before it was assigned.
            If Not sqlAdapter Is Nothing Then
                sqlAdapter.Dispose()
            End If
            sqlAdapter = Nothing
            If Not sqlCommand Is Nothing Then
                sqlCommand.Dispose()
            End If
            sqlCommand = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Also fires when pvteDeleteDocket sets SelectedIndex to 0, so the grid reloads for whichever
    ''' docket becomes selected.
    ''' </summary>
    Private Sub cmbBinListDockets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBinListDockets.SelectedIndexChanged
        Dim szErrorMessage As String
        ' Every item in the docket list is a cGarnevikBinReceipt.
        If Not pvteGetBinListByDocketNumber(DirectCast(Me.cmbBinListDockets.SelectedItem, cGarnevikBinReceipt).DocketID, szErrorMessage) Then
            cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "pvteGetBinListByDocketNumber", szErrorMessage, True)


        End If
    End Sub

#End Region

#Region " Methods"

#Region " Event Functions "

    ''' <summary>
    ''' Tab index 2 is the third tab. The convert button is enabled only when the docket summary
    ''' loaded without error.
    ''' </summary>
    Private Sub pvteOpenTab3()
        Me.tabGarnevikBins.SelectedIndex = 2
        Me.Text = "Process Dockets"
        Dim szErrorMessage As String
        ' Get the dockets
        If Not Me.pvteGetBatchedDockets(szErrorMessage) Then
            cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "pvteGetBatchedDockets", szErrorMessage, True)
        Else
            Me.btnConvertToFile.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Adds one table style for the summary grid. Each header is the column caption with its first
    ''' three characters dropped by Mid from position 4, so "fldDocketNumber" shows as
    ''' "DocketNumber". The unnamed COUNT column, captioned "Column1", is titled "Bin Count". Each
    ''' column is half the grid width less 10, so a 240-wide grid gives 110-wide columns.
    ''' </summary>
    Private Sub pvteFormatBatchedDocketsGrid(ByVal dt As DataTable, ByVal grd As DataGrid)
        Dim column As DataColumn
        Dim grdColumn As DataGridTextBoxColumn

        Dim grdStyle As New DataGridTableStyle

        grdStyle.MappingName = dt.TableName
        For Each column In dt.Columns
            grdColumn = New DataGridTextBoxColumn
            With grdColumn
                .MappingName = column.Caption
                .HeaderText = Mid(column.Caption, 4)
                .Width = CInt(grd.Width / 2) - 10
                If column.Caption = "Column1" Then
                    .HeaderText = "Bin Count"
                End If
            End With
            grdStyle.GridColumnStyles.Add(grdColumn)
        Next
        grd.TableStyles.Add(grdStyle)
    End Sub

    Private Sub btnBinList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBinList.Click
        Me.pvteOpenTab2()
    End Sub

    ''' <summary>
    ''' Emptying the docket list and unbinding the grid means the next visit to this tab starts from
    ''' a fresh load.
    ''' </summary>
    Private Sub btnBinListBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBinListBack.Click
        Me.cmbBinListDockets.Items.Clear()
        Me.grdBinList.DataSource = Nothing
        Me.pvteOpenTab1()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Me.CloseForm()

    End Sub

    ''' <summary>
    ''' Both tabs are reset before returning to the first, so a new receipt starts with no leftover
    ''' values.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click

        Me.pvteResetTab1()
        Me.pvteResetTab2()
        Me.pvteOpenTab1()
    End Sub

    ''' <summary>
    ''' The empty-grid check runs whether or not the bin was deleted. If the user declines to delete
    ''' an empty docket and dockets remain in the list, Delete Docket is disabled and Process
    ''' Dockets enabled; with an empty list the two states are reversed.
    ''' </summary>
    Private Sub btnBinListDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBinListDelete.Click
        Dim fDBnull As Boolean
        Dim szErrorMessage As String
        ' delete the selected bin after asking the user.
        If MsgBox("Are you sure you want to delete this bin?", MsgBoxStyle.YesNo, "Delete Bin") = MsgBoxResult.Yes Then
            If Not Me.pvteDeleteBin(szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "pvteDeleteBin", szErrorMessage, True)
                Exit Sub
            End If
        End If
        If Me.grdBinList.VisibleRowCount = 0 Then
            If MsgBox("This Docket contains no bins, do you wish to delete it?", MsgBoxStyle.YesNo, "Delete Docket") = MsgBoxResult.Yes Then
                ' Delete the Docket
                If Not Me.pvteDeleteDocket(szErrorMessage) Then
                    cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "pvteDeleteDocket", szErrorMessage, True)
                End If
            Else
                If Me.cmbBinListDockets.Items.Count > 0 Then
                    fDBnull = True
                End If

                Me.btnBinListDeleteDocket.Enabled = Not fDBnull
                Me.btnBinListProcessDockets.Enabled = fDBnull
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the docket selected in the combobox, removes it from the list, logs the deletion
    ''' when enabled, and selects the first remaining docket, which reloads the grid. It then clears
    ''' any truck docket tab holding that docket and deletes its stored bin count. The DirectCast
    ''' throws if nothing is selected, and that ends in the generic catch with a False result.
    ''' </summary>
    Private Function pvteDeleteDocket(ByRef szErrorMessage As String) As Boolean
        Dim sqlCommand As SqlCeCommand
        Try
            Dim lDocketID As Long = DirectCast(Me.cmbBinListDockets.SelectedItem, cGarnevikBinReceipt).DocketID
            sqlCommand = BeginEnd.gcnn.CreateCommand
            With sqlCommand
                .CommandText = "DELETE FROM tblGarnevikBinReceipts WHERE fldGarnevikBinReceiptsID =" & lDocketID
            End With
            sqlCommand.ExecuteNonQuery()

            ' Delete the Docket from the combobox list.
            Dim szInfoMessage As String
            Dim tp As TabPage
            For Each lstItem As cGarnevikBinReceipt In Me.cmbBinListDockets.Items
                If lstItem.DocketID = lDocketID Then
                    ' The message is built before Remove. Leaving the loop straight after Remove
                    ' stops enumeration of the list that was just changed.
                    szInfoMessage = "Docket " & lstItem.DocketNumber & " deleted on " & Now() & "."
                    Me.cmbBinListDockets.Items.Remove(lstItem)
                    Exit For
                End If
            Next

            ' Check to see if we need to log this action.
            If Me.mobjGarnevikBinReceiptSettings.EnableLogging Then
                cErrorHandler.WriteToLog("GarnevikBins", szInfoMessage, True)
            End If

            Me.cmbBinListDockets.Refresh()

            ' With no dockets left there is nothing to select, so only docket delete is disabled.
            If Me.cmbBinListDockets.Items.Count > 0 Then
                Me.cmbBinListDockets.SelectedIndex = 0
            Else
                Me.btnBinListDeleteDocket.Enabled = False
            End If

            ' loop through the collection of dockets and find this one.
            For Each receipt As cGarnevikBinReceipt In Me.mcolTruckDockets
                '  Remove this Docket from the tab page.
                If receipt.DocketID = lDocketID Then
                    ' TabPageName picks the page to disable and blank, while TruckDocketTab is the
                    ' index handed to pvteResetTruckDocketTab.
                    Select Case receipt.TabPageName
                        Case "TabPage1"
                            tp = Me.TabPage1
                        Case "TabPage2"
                            tp = Me.TabPage2
                        Case "TabPage3"
                            tp = Me.TabPage3
                        Case "TabPage4"
                            tp = Me.TabPage4

                    End Select
                    pvteResetTruckDocketTab(receipt.TruckDocketTab)
                    ' TabPage1 is blanked but stays enabled.
                    If Not receipt.TabPageName = "TabPage1" Then
                        tp.Enabled = False
                    End If

                    tp.Text = ""
                    ' mcolTruckDockets is keyed by docket number, not by docket ID.
                    Me.mcolTruckDockets.Remove(receipt.DocketNumber)

                End If
            Next

            ' A failure here is reported but does not make pvteDeleteDocket return False.
            If Not Me.DeleteDocketNumberBinCount(lDocketID, szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "pvteDeleteDocket", szErrorMessage, True)
            End If

            Return True
        Catch exSql As SqlCeException
            RadSqlHelper.GetSqlError(exSql, szErrorMessage)
            Exit Function
        Catch exGen As Exception
            szErrorMessage = exGen.Message
            Exit Function
        Finally
            If Not sqlCommand Is Nothing Then
                sqlCommand.Dispose()
            End If
            sqlCommand = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Points mlTruckDocketTabPage at the given tab while DocketNumber, ExpectedQuantity and
    ''' LastLoad are cleared. It then restores the saved index so the current tab selection is
    ''' unchanged.
    ''' </summary>
    Private Sub pvteResetTruckDocketTab(ByVal lTabPage As Long)
        Dim lSaveTab As Long = Me.mlTruckDocketTabPage
        Me.mlTruckDocketTabPage = lTabPage
        Me.DocketNumber = ""
        Me.ExpectedQuantity = 0
        Me.LastLoad = False
        Me.mlTruckDocketTabPage = lSaveTab
    End Sub

    ''' <summary>
    ''' Deletes the bin on the grid's current row. The bin ID is column 0 of the bound DataTable at
    ''' CurrentRowIndex; the database row is deleted, the table row removed, and the grid, count and
    ''' buttons refreshed. With no current row the index is -1 and the lookup throws, and the catch
    ''' leaves the result False.
    ''' </summary>
    Private Function pvteDeleteBin(ByRef szErrorMessage As String) As Boolean
        Dim sqlCommand As SqlCeCommand
        Dim lSelectedIndex As Integer = Me.grdBinList.CurrentRowIndex
        Dim dt As New DataTable
        Dim lBinListBinID As Long
        Try
            dt = New DataTable
            ' This is the same table the grid is bound to, so removing the row below changes what
            ' the grid shows.
            dt = CType(Me.grdBinList.DataSource, DataTable)
            lBinListBinID = CLng(CStr(dt.Rows(lSelectedIndex)(0)))
            sqlCommand = BeginEnd.gcnn.CreateCommand
            With sqlCommand
                .CommandText = "DELETE FROM tblGarnevikBinReceiptsBin WHERE fldGarnevikBinReceiptsBinID =" & lBinListBinID
            End With
            sqlCommand.ExecuteNonQuery()

            Dim szInfoMessage As String
            For Each dr As DataRow In dt.Rows
                If dr(0) = lBinListBinID Then
                    szInfoMessage = "Bin " & dr(1) & " deleted from Docket " & Me.cmbBinListDockets.Text & " at " & Now()
                    ' Delete only marks the row. AcceptChanges then removes it from Rows, so later
                    ' row indices match the grid again.
                    dr.Delete()
                    Exit For
                End If
            Next
            dt.AcceptChanges()

            ' Check to see if we need to log this action.
            If Me.mobjGarnevikBinReceiptSettings.EnableLogging Then
                cErrorHandler.WriteToLog("GarnevikBins", szInfoMessage, True)
            End If
            Me.grdBinList.DataSource = dt
            Me.grdBinList.Refresh()
            ' The count is taken from the grid after rebinding, not from the table.
            Me.txtBinListBinCount.Text = Me.grdBinList.VisibleRowCount
            Me.grdBinList.Invalidate()

            ' Process Dockets follows the grid here: it is disabled once the last bin is gone.
            If Me.grdBinList.VisibleRowCount > 0 Then
                Me.btnBinListDelete.Enabled = True
                Me.btnBinListProcessDockets.Enabled = True
            Else
                Me.btnBinListDelete.Enabled = False
                Me.btnBinListProcessDockets.Enabled = False
            End If

            'Once a docket (Bin) is deleted its Counts must be adjusted
            For Each receipt As cGarnevikBinReceipt In Me.mcolTruckDockets
                ' Entries are matched by the docket number shown in the combobox. For example,
                ' docket "4521" on TruckDocketTab 1 with CurrentCount 5 drops to 4, and TabPage2
                ' is captioned "4521 - 4".
                If receipt.DocketNumber = Me.cmbBinListDockets.Text Then
                    ' Remove the bin from the Bins Loaded Count
                    receipt.CurrentCount -= 1
                    Me.BinsScanned -= 1
                    ' A positive value is left alone; zero or less is rewritten as "0". Text that
                    ' is not numeric makes CType throw, which ends in the generic catch.
                    If CType(Me.txtScannedExpectedQuantity.Text, Long) > 0 Then
                    Else
                        Me.txtScannedExpectedQuantity.Text = "0"
                    End If

                    ' Reset the tab page
                    ' Add the amount of bins to the tab page
                    Dim lTabPageIndex As Long = receipt.TruckDocketTab
                    Select Case lTabPageIndex
                        Case 0
                            Me.TabPage1.Text = receipt.DocketNumber & " - " & receipt.CurrentCount
                        Case 1
                            Me.TabPage2.Text = receipt.DocketNumber & " - " & receipt.CurrentCount
                        Case 2
                            Me.TabPage3.Text = receipt.DocketNumber & " - " & receipt.CurrentCount
                        Case 3
                            Me.TabPage4.Text = receipt.DocketNumber & " - " & receipt.CurrentCount
                    End Select
                End If
            Next
            Return True

        Catch exSql As SqlCeException
            RadSqlHelper.GetSqlError(exSql, szErrorMessage)
        Catch exGen As Exception
            szErrorMessage = exGen.Message
        Finally
            If Not sqlCommand Is Nothing Then
                sqlCommand.Dispose()
            End If
            sqlCommand = Nothing
        End Try



    End Function

    ''' <summary>
    ''' Returns one row per docket number with its bin count. The inner join leaves out dockets that
    ''' have no bins. The grid is styled before binding, and the box shows how many dockets were
    ''' found.
    ''' </summary>
    Private Function pvteGetBatchedDockets(ByRef szErrorMessage As String) As Boolean
        Dim sqlAdapter As New SqlCeDataAdapter
        Dim sqlCommand As SqlCeCommand
        Dim dt As New DataTable
        Try
            sqlCommand = BeginEnd.gcnn.CreateCommand
            ' Select the docket number and the number of bins against it.
            sqlCommand.CommandText = "SELECT tblGarnevikBinReceipts.fldDocketNumber, COUNT(tblGarnevikBinReceiptsBin.fldGarnevikBinReceiptsBinID)" & _
            " FROM tblGarnevikBinReceipts INNER JOIN tblGarnevikBinReceiptsBin" & _
            " ON tblGarnevikBinReceipts.fldGarnevikBinReceiptsID =tblGarnevikBinReceiptsBin.fldDocketID" & _
            " GROUP BY tblGarnevikBinReceipts.fldDocketNumber"
            sqlAdapter.SelectCommand = sqlCommand
            ' The COUNT column has no alias, which is why pvteFormatBatchedDocketsGrid looks for
            ' the "Column1" caption.
            sqlAdapter.Fill(dt)

            Me.pvteFormatBatchedDocketsGrid(dt, Me.grdBatchedDockets)
            Me.grdBatchedDockets.DataSource = dt
            Me.txtBatchedDockets.Text = dt.Rows.Count
            Return True
        Catch exSQL As SqlCeException
            RadSqlHelper.GetSqlError(exSQL, szErrorMessage)
            Exit Function
        Catch ex As Exception
            szErrorMessage = ex.Message
            Exit Function
        Finally
            If Not sqlAdapter Is Nothing Then
                sqlAdapter.Dispose()
            End If
            sqlAdapter = Nothing
            If Not sqlCommand Is Nothing Then
                sqlCommand.Dispose()
            End If
            sqlCommand = Nothing
        End Try
    End Function

    ''' <summary>
    ''' A docket can only be deleted once its grid shows no bins; otherwise the user is told to
    ''' delete them first.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBinListDeleteDocket.Click
        Dim szErrorMessage As String
        If Me.grdBinList.VisibleRowCount > 0 Then
            MsgBox("This Docket still has bins against it, please delete them first.", MsgBoxStyle.OKOnly, "Delete Docket")
        Else
            If MsgBox("Are you sure you wish to delete this Docket?", MsgBoxStyle.YesNo, "Delete Docket") = MsgBoxResult.Yes Then
                ' Delete the Docket
                If Not Me.pvteDeleteDocket(szErrorMessage) Then
                    cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "pvteDeleteDocket", szErrorMessage, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tab 3 opens only while Atomic.CF.Network.Connected is true; otherwise the user is warned and
    ''' stays on this tab.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBinListProcessDockets.Click
        If Atomic.CF.Network.Connected Then
            Me.pvteOpenTab3()
        Else
            MsgBox("Please  move back into RF range.", MsgBoxStyle.Exclamation, "Outside RF Range.")
            Exit Sub
        End If
    End Sub

    Private Sub btnConvertToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvertToFile.Click
        Dim szErrorMessage As String

        ' Create the file for this Docket and upload it.
        If Not Me.pvteConvertBatchedDataToFile(szErrorMessage) Then
            cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "btnConvertToFile_Click", szErrorMessage, True)
        End If
    End Sub

#End Region

#Region " Support Methods "
    ' Create the file and then upload it to .....
    Private Function pvteConvertBatchedDataToFile(ByRef szErrorMessage As String) As Boolean
        ' pvteGetDockets fills selectedreceipts. For each receipt a header, the bins and a footer
        ' are appended to one StringBuilder, which is sent as a single file. The docket's bin
        ' count is then deleted and the send optionally logged. Any builder or send failure
        ' returns False at once, before the purge runs.
        Dim selectedreceipts As Collection
        Dim lCount As Integer
        Dim fileType As Integer = 0
        Dim FileData As StringBuilder
        Try
            Dim szFileName As String
            Dim sinfo As String

            selectedreceipts = New Collection
            Cursor.Current = Cursors.WaitCursor
            Me.lblProcessDockets.Text = "Getting Dockets...."

            ' Test here for AVO
            If BeginEnd.gobjSetting.IsAvo Then
                ' set to bin file server route
                fileType = eFileType.eBinReciept
            Else
                ' Default to RF file server
                fileType = eFileType.eBinReciept
            End If

            ' We need to ask the users which Docket/s to conert to file.

            If Not Me.pvteGetDockets(selectedreceipts, szErrorMessage) Then
                Return False
            End If

            For Each Receipt As cGarnevikBinReceipt In selectedreceipts
                ' lCount restarts at 0 for each docket and is handed to both the bin and footer
                ' builders.
                lCount = 0
                ' Example: Yard "7" and docket "4521" give "ski7", then "00004521", then the
                ' 14-digit received timestamp, then ".brd". PadLeft does not shorten docket
                ' numbers longer than eight characters.
                szFileName = "ski" & Receipt.Yard & (Receipt.DocketNumber.PadLeft(8, "0"c) & CDate(Receipt.ReceivedDate).ToString("yyyyMMddHHmmss") & ".brd")
                lblProcessDockets.Text = "Creating File " & szFileName & "...."
                lblProcessDockets.Update()
                FileData = New StringBuilder

                ' Create the Header information
                If Not Me.pvteCreateHeader(Receipt, FileData, szErrorMessage) Then
                    Return False
                End If

                ' Check is this Docket has any Bins allocated to it.
                If Not pvteCreateBin(Receipt.DocketID, FileData, lCount, szErrorMessage) Then
                    Return False
                End If

                ' Create the Footer Information
                If Not Me.pvteCreateFooter(Receipt, FileData, lCount, szErrorMessage) Then
                    Return False

                End If

                lblProcessDockets.Text = "Sending file to KiwiPlus..."
                lblProcessDockets.Update()

                ' fileType is cast back to eFileType for the call. A False result stops the whole
                ' run, so dockets later in the loop are not sent.
                If Not BeginEnd.gwebKiwi.SendFile(szFileName, BeginEnd.gszDatabaseConnection, FileData.ToString, CType(fileType, eFileType), szErrorMessage) Then
                    Return False

                End If

                ' Delete the Bin Count for this Docket
                If Not Me.DeleteDocketNumberBinCount(Receipt.DocketID, szErrorMessage) Then
                    cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "pvteConvertBatchedDataToFile", szErrorMessage, True)

                End If

                ' Create the log information
                sinfo = "Docket " & Receipt.DocketNumber & " sent to Kiwiplus." & Chr(13)

                ' The log entry holds the full file content after the docket line.
                sinfo &= "Docket Information: " & FileData.ToString

                ' Check to see if we need to log this action.
                If Me.mobjGarnevikBinReceiptSettings.EnableLogging Then
                    cErrorHandler.WriteToLog("GarnevikBins", sinfo, True)
                End If
                ' Reset the String Builder
                FileData = FileData.Remove(0, FileData.Length)

            Next

            ' Lets DELETE the batched dockets
            Me.lblProcessDockets.Text = "Purging Data...."
            Me.lblProcessDockets.Update()

            ' Reached only after every selected docket was sent. pvtePurgeAllDockets empties both
            ' tables entirely, including dockets that were not in selectedreceipts.
            If Not Me.pvtePurgeAllDockets(szErrorMessage) Then
                Return False
            End If
            Me.pvteResetTab2()
            Me.pvteResetTab3()
            ' The message counts the selected dockets, not rows deleted by the purge.
            Me.lblProcessDockets.Text = selectedreceipts.Count.ToString & " Dockets successfully processed."
            Me.lblProcessDockets.Update()
            Return True
        Catch exIO As IO.IOException
            ' This branch has no Return, so the function ends with its default False result, the
            ' same as the generic branch.
            szErrorMessage = exIO.Message
        Catch exGEN As Exception
            szErrorMessage = exGEN.Message
            Return False
        Finally
            selectedreceipts = Nothing
            FileData = Nothing
            ' Runs on every exit, including the early Returns, so the wait cursor never stays on.
            Cursor.Current = Cursors.Default

        End Try
    End Function

    ''' <summary>
    ''' Splits the first space-separated token on "/" into day, month and year. With fewer than
    ''' three parts the index lookup throws, and the catch path returns Nothing.
    ''' </summary>
    Private Function ConvertDate(ByVal szDate As String) As String
        Dim sdate() As String
        Dim stime() As String
        Dim szDay As String
        Dim szMonth As String
        Dim szYear As String
        Try
            ' The date is the first space-separated token; the time after it is kept. A two-digit
            ' year gets "20" prepended: "05/03/24 2:05 p.m." becomes "05/03/2024 2:05 PM".
            sdate = Split(szDate)
            stime = Split(sdate(0), "/")
            szDay = stime(0)
            szMonth = stime(1)
            szYear = stime(2)
            If szYear.Length = 2 Then
                szYear = "20" & szYear
            End If
            ' Mid from Len(sdate(0)) + 1 keeps everything after the date token, including the
            ' leading space before the time.
            szDate = szDay & "/" & szMonth & "/" & szYear & Mid(szDate, Len(sdate(0)) + 1)
            szDate = Replace(szDate, "a.m.", "AM")
            szDate = Replace(szDate, "p.m.", "PM")
            Return szDate
        Catch ex As Exception
            Debugger.Break()
        End Try
    End Function

    ''' <summary>
    ''' Clears the summary grid, count and status label, and disables conversion until tab 3 is
    ''' loaded again.
    ''' </summary>
    Private Sub pvteResetTab3()
        Me.txtBatchedDockets.Text = ""
        Me.grdBatchedDockets.DataSource = Nothing
        Me.grdBatchedDockets.Refresh()
        Me.btnConvertToFile.Enabled = False
        Me.lblProcessDockets.Text = ""
    End Sub

    ''' <summary>
    ''' Deletes every row from the docket table and then from the bin table, each with its own
    ''' command. If the second delete throws, the first has already taken effect.
    ''' </summary>
    Private Function pvtePurgeAllDockets(ByRef szErrorMessage As String) As Boolean
        Dim sqlCommand As SqlCeCommand
        Try
            sqlCommand = BeginEnd.gcnn.CreateCommand
            sqlCommand.CommandText = "DELETE FROM tblGarnevikBinReceipts"
            sqlCommand.ExecuteNonQuery()
            ' The first command is disposed here because the variable is reassigned, so Finally
            ' only disposes the second.
            sqlCommand.Dispose()

            sqlCommand = BeginEnd.gcnn.CreateCommand
            sqlCommand.CommandText = "DELETE FROM tblGarnevikBinReceiptsBin"
            sqlCommand.ExecuteNonQuery()

            Return True

        Catch exSql As SqlCeException
            szErrorMessage = exSql.Message
            Exit Function
        Catch exGen As Exception
            szErrorMessage = exGen.Message
            Exit Function

        Finally
            If Not sqlCommand Is Nothing Then
                sqlCommand.Dispose()
            End If
            sqlCommand = Nothing
        End Try
    End Function

#End Region

#End Region

#End Region

End Class
