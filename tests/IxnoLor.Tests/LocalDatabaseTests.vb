Imports System.IO
Imports IxnoLor
Imports Xunit

''' <summary>
''' The SQL CE replacement carrying RadSqlHelper.DatabaseCheckStructure on a new database file.
''' </summary>
Public Class LocalDatabaseTests

    <Fact>
    Public Sub CheckStructureCreatesEveryTableAndFindsThemOnTheNextRun()
        ' The folder name holds a GUID without hyphens, so each run starts with an empty folder
        ' and the first DatabaseCheckStructure has to create every table itself.
        Dim szFolder As String = Path.Combine(Path.GetTempPath(), "kiwirf-db-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(szFolder)
        Dim szError As String = ""
        Try
            Assert.True(RadSqlHelper.ConnectToDatabase(szFolder, szError), szError)
            Assert.True(RadSqlHelper.DatabaseCheckStructure(BeginEnd.gcnn, szError), szError)
            Dim szTables() As String = {"tblLocation", "tblKiwiDatabase", "tblKiwiUser", "tblRow", "tblBinLocations",
                "tblPickCo", "tblTruckCo", "tblBinTypes", "tblVariety", "tblGrowMethod", "tblGarnevikBinReceipts",
                "tblGarnevikBinReceiptsBin", "tblBinSites", "tblBinPackhouses", "tblSystem", "tblNSSDocket", "tblNSSBin",
                "tblNSSType", "tblBinTransfer", "tblNssBinTransfer", "tblPalletAcknowledgement", "tblContainerTruck",
                "tblTemperatureHeader", "tblTemperatureHeaderAirTemp", "tblTemperatureLine", "tblTemperatureRoom",
                "tblMelnoTiaTemperature"}
            ' Any count passes, so each check proves only that a row count can be taken from that
            ' table once the structure check has run.
            For Each szTable As String In szTables
                Assert.True(TestSetup.CountRows(szTable) >= 0, szTable)
            Next
            ' A second run finds every table: a CREATE of an existing table would fail it.
            Assert.True(RadSqlHelper.DatabaseCheckStructure(BeginEnd.gcnn, szError), szError)
        Finally
            ' The connection is closed before the folder is removed, since its open database file
            ' would stop the delete.
            RadSqlHelper.CloseDatabase(BeginEnd.gcnn)
            Directory.Delete(szFolder, True)
        End Try
    End Sub

End Class
