Option Explicit On

Imports System.Data.SqlClient
Imports IxnoLor.modUtilities
Imports HHP.DataCollection.Common
Imports HHP.DataCollection.Common.Container
Imports HHP.DataCollection.TerminalServices


Partial Public Class GarnevikBinReceipts
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

End Class
