Imports System.Data.SqlServerCe
Imports IxnoLor.TrackedPublicVariables
Imports System.Drawing
Imports OpenNETCF.Drawing.Printing
Imports IxnoLor.CLS


Partial Public Class GarnevikBinReceipts
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
