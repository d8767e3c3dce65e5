Public Class cRFSend

    ' Send General intransit to the server and delete if correctly received
    Public Shared Function SendLocation(ByRef objLocation As cLocation, ByRef szErrorMessage As String, _
        ByRef bOkToDelete As Boolean, ByRef bSkipSend As Boolean) As Boolean
        Dim szMessage As String
        Try
            ' Set the message to the Location Information
            With objLocation
                Try
                    szMessage = "Pallet Number: " & .PalletNumber & ", "
                    szMessage = szMessage & "Store: " & .LocationStore & ", "
                    szMessage = szMessage & "Room: " & .LocationRoom & ", "
                    szMessage = szMessage & "Row: " & .LocationRow & ", "
                    szMessage = szMessage & "Column: " & .LocationColumn & ", "
                    szMessage = szMessage & "Height: " & .LocationHeight & ", "
                    szMessage = szMessage & "Date/Time: " & .LocationDateTime & ", "
                    szMessage = szMessage & "User: " & .UserName & "."
                Catch ex As Exception
                    szMessage = szMessage & Now.ToString & "Cannot build szMessage."
                End Try

                ' Skip pallets that belong to a different database, unless told to ignore the database
                cErrorHandler.WriteToLog("cRFSEND", "Location=" & szMessage & ", IgnoreDatabase=" & BeginEnd.gobjSetting.IgnoreDatabase, False)
                ' Without a service call, this skips a pallet from another database unless
                ' gbUseZILFirstPallet or IgnoreDatabase is set. bOkToDelete is left unchanged on
                ' that path.
                If BeginEnd.gbUseZILFirstPallet = False Then
                    If BeginEnd.gobjSetting.IgnoreDatabase = False Then
                        If .Database <> BeginEnd.gszDatabaseConnection Then
                            bSkipSend = True
                            Return True
                        End If
                    End If
                End If

                If BeginEnd.gwebKiwi.ProcessLocation(.UserName, _
                        BeginEnd.gszDatabaseConnection, .PalletNumber, .LocationStore, .LocationRoom, .LocationRow, _
                        .LocationColumn, .LocationHeight, .LocationDateTime, "", szErrorMessage) = False Then
                    ' As at 14/12/2004, we won't delete any pallets that have failed to send.  This should preserve
                    ' vital pallets.
                    bOkToDelete = False
                Else
                    bOkToDelete = True
                End If
            End With
            Return True
        Catch ex As Exception
            szErrorMessage = "cRFSend.SendLocation :" & ex.Message
        Finally
            ' Put the data into the log file
            cErrorHandler.WriteToLog("LocationsSent", szMessage, True)
        End Try
    End Function

End Class
