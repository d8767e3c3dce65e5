' Stands in for the real KiwiPpcRf server: the server's data. A DataSet read from the working copy
' of the shipped data (KiwiPpcRfServerData.xml and the job groups' KiwiPpcRfServerData.*.xml,
' each with its schema, merged) and written back
' there after every change, so that later calls, and a restarted web application, see the change.
' The working folder comes from the host (application-domain value "KiwiPpcRfServer.WorkFolder");
' without it <site>/work is used. The shipped file itself is never written.
Imports System.Data
Imports System.IO
Imports System.Web

Friend NotInheritable Class cServerData

    Public Const DATA_FILE_NAME As String = "KiwiPpcRfServerData.xml"
    Public Const WORK_FOLDER_KEY As String = "KiwiPpcRfServer.WorkFolder"

    ' Every access to Data (and Save) is made inside SyncLock SyncRoot: requests run on many threads.
    Public Shared ReadOnly SyncRoot As New Object()

    Private Shared mdstData As DataSet
    Private Shared mszWorkFolder As String

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property WorkFolder() As String
        Get
            If mszWorkFolder Is Nothing Then
                Dim szFolder As String = TryCast(AppDomain.CurrentDomain.GetData(WORK_FOLDER_KEY), String)
                If String.IsNullOrEmpty(szFolder) Then
                    szFolder = Path.Combine(HttpRuntime.AppDomainAppPath, "work")
                End If
                Directory.CreateDirectory(szFolder)
                mszWorkFolder = szFolder
            End If
            Return mszWorkFolder
        End Get
    End Property

    Public Shared ReadOnly Property Data() As DataSet
        Get
            If mdstData Is Nothing Then
                Dim szWorkFile As String = Path.Combine(WorkFolder, DATA_FILE_NAME)
                Dim dst As New DataSet()
                If File.Exists(szWorkFile) Then
                    dst.ReadXml(szWorkFile, XmlReadMode.ReadSchema)
                Else
                    ' KiwiPpcRfServerData.xml and the job groups' KiwiPpcRfServerData.*.xml, merged.
                    Dim szFiles() As String = Directory.GetFiles(HttpRuntime.AppDomainAppPath, "KiwiPpcRfServerData*.xml")
                    Array.Sort(szFiles, StringComparer.Ordinal)
                    For Each szFile As String In szFiles
                        Dim dstPart As New DataSet()
                        dstPart.ReadXml(szFile, XmlReadMode.ReadSchema)
                        dst.Merge(dstPart, False, MissingSchemaAction.Add)
                    Next
                                    End If
                dst.AcceptChanges()
                mdstData = dst
            End If
            Return mdstData
        End Get
    End Property

    ' Writes the data (schema included) back to the working copy.
    Public Shared Sub Save()
        Dim szWorkFile As String = Path.Combine(WorkFolder, DATA_FILE_NAME)
        Dim szTempFile As String = szWorkFile & ".tmp"
        mdstData.AcceptChanges()
        mdstData.WriteXml(szTempFile, XmlWriteMode.WriteSchema)
        If File.Exists(szWorkFile) Then File.Delete(szWorkFile)
        File.Move(szTempFile, szWorkFile)
    End Sub

End Class
