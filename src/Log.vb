' Writes one line, stamped with date, time and a module name, to ApplicationLog.txt beside the
' executing assembly, and overwrites the file instead once it exceeds 102,800 bytes.
Imports System.IO

Friend Class Log

    Friend Shared Sub WriteToLog(ByVal szModule As String, ByVal szMessage As String)

        Dim myFileInfo As FileInfo
        Dim myWriter As StreamWriter
        Dim szFilePath As String
        Dim bAppend As Boolean

        szFilePath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

        Try

            myFileInfo = New FileInfo(szFilePath & "\ApplicationLog.txt")

            'if the file is under 100k, 
            'append otherwise overwrite.
            If myFileInfo.Length > 102800 Then
                ' Example: a 102,801-byte log is overwritten, while one of 102,800 bytes or fewer
                ' is appended to.
                bAppend = False
            Else
                bAppend = True
            End If

        Catch ex As Exception
            ' FileInfo.Length throws when the log does not exist yet, so a missing file is created
            ' new.
            bAppend = False
        End Try

        myWriter = New StreamWriter(szFilePath & "\ApplicationLog.txt", bAppend)

        'write the time and date to the file
        With myWriter
            .WriteLine(DateAndTime.Now.ToString("yyyMMdd") & " " & DateAndTime.Now.ToString("T") & " " & szModule & ":" & szMessage)
        End With

        myWriter.Flush()
        myWriter.Close()
    End Sub


End Class
