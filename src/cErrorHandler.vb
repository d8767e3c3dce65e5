''' <summary>
''' Reports errors to the user and writes lines to text log files. Both ApplicationErrorHandler
''' overloads reset the cursor and show a modal ErrorForm with the message, and the longer overload
''' also passes the class and procedure names. WriteToLog writes to the directory from
''' RadSqlHelper.GetPermanentMemoryPath by default, or else the executable's directory, and picks
''' the file by module name. All members are shared and keep no state between calls.
''' </summary>
Public Class cErrorHandler

    ''' <summary>
    ''' Error handler for the stock ready module of the application.
    ''' </summary>
    Public Shared Sub ApplicationErrorHandler(ByVal szClass As String, _
                                              ByVal szProcedure As String, _
                                              ByVal szMessage As String, _
                                              Optional ByVal bShow As Boolean = True)
        Try
            If bShow Then
                ' The cursor is reset first so that a wait cursor set by the caller, as UpdateUi
                ' does, doesn't stay over the modal dialog.
                Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default()
                Dim errDialog As New ErrorForm()

                ' set properties from the error.

                errDialog.ErrorMessage = szMessage
                errDialog.CodeModule = szClass
                errDialog.CodeProcedure = szProcedure

                errDialog.ShowDialog()
            End If
        Catch ex As Exception
            ' If building or showing the dialog throws, the original message is still shown in a
            ' message box, after the failure's own text.
            MsgBox("ApplicationErrorHandler :" & ex.Message & " - " & szMessage)
        End Try

    End Sub
    ''' <summary>
    ''' Alternative error handling routine for lower level operations.
    ''' </summary>
    Public Shared Sub ApplicationErrorHandler(ByVal szMessage As String, Optional ByVal bShow As Boolean = True)
        ' This overload has no Try, so an exception from the dialog reaches the caller.
        If bShow Then
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default()
            Dim errDialog As New ErrorForm()

            ' set properties from the error.
            errDialog.ErrorMessage = szMessage

            errDialog.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Writes a log entry to a text file.
    ''' </summary>
    Public Shared Sub WriteToLog(ByVal szModule As String, _
                                 ByVal szMessage As String, _
                                 Optional ByVal bPermamentMemory As Boolean = True)
        Dim bAppend As Boolean
        Dim szDirectoryPath As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Dim finfo As IO.FileInfo
        Dim objLogStream As IO.StreamWriter
        Dim szFileName As String = "\ApplicationLog.txt"
        ' The default line starts with a timestamp and the module name; the named modules below
        ' replace it with the bare message.
        Dim szMessageLog As String = Now.ToString("yyyMMdd") & " " & Now.ToString("T") & " " & szModule & ":" & szMessage

        Try
            Try
                If bPermamentMemory Then
                    szDirectoryPath = RadSqlHelper.GetPermanentMemoryPath()
                End If
                ' just in case a permanent memory path returns a null value.
                If szDirectoryPath = Nothing Then szDirectoryPath = "\"
                ' remove unwanted "\" from directory path
                If szDirectoryPath.EndsWith("\") Then
                    ' remove the last "\" character so IO methods won't fail
                    szDirectoryPath = szDirectoryPath.Substring(0, szDirectoryPath.Length - 1)
                End If

                ' Each recognised module writes to its own file, and any other module keeps
                ' ApplicationLog.txt.
                Select Case szModule
                    Case "GarnevikBins"
                        szFileName = "\GarnevikBinsLog.txt"
                        szMessageLog = szMessage
                    Case "LocationsEntered"
                        szFileName = "\LocationsEnteredLog.txt"
                        szMessageLog = szMessage
                    Case "LocationsSent"
                        szFileName = "\LocationsSentLog.txt"
                        szMessageLog = szMessage
                    Case "UserEntry"
                        szFileName = "\UserEntryLog.txt"
                        szMessageLog = szMessage
                    Case "LocationsValidated"
                        szFileName = "\LocationsValidated.txt"
                        szMessageLog = szMessage
                    Case "RFIDLocations"
                        szFileName = "\RFIDLocations.txt"
                        szMessageLog = szMessage
                End Select
                ' test if file size is too big
                finfo = New IO.FileInfo(szDirectoryPath & szFileName)
                ' Once the file is larger than 102800 bytes it is overwritten rather than
                ' appended, so the log starts over instead of growing without limit.
                If finfo.Length > 102800 Then
                    bAppend = False
                Else
                    bAppend = True
                End If

            Catch exIO As Exception
                ' A missing file makes FileInfo.Length throw and lands here, and the StreamWriter
                ' below then creates the file; any other failure here also falls back to
                ' overwriting.
                bAppend = False
            End Try
            objLogStream = New IO.StreamWriter(szDirectoryPath & szFileName, bAppend)
            Try
                objLogStream.WriteLine(szMessageLog)
                objLogStream.Flush()
            Finally
                ' Close runs even when the write fails, and the exception still goes on to the
                ' outer handlers.
                objLogStream.Close()
            End Try
        Catch exIO As System.IO.IOException
            ' IO errors and other errors are reported in separate message boxes and are not passed
            ' on to the caller.
            MsgBox("WriteToLog.IOException :" & exIO.Message)
        Catch ex As Exception
            MsgBox("WriteToLog.Exception :" & ex.Message)
        End Try

    End Sub


End Class
