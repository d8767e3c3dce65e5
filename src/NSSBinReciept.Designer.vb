Option Strict On
Option Explicit On 
Imports System
Imports Microsoft.VisualBasic
Partial Public Class NSSBinReciept
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabView As System.Windows.Forms.TabPage
    Friend WithEvents tabNew As System.Windows.Forms.TabPage
    Friend WithEvents tabProcess As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDocketNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnBinListProcessDockets As System.Windows.Forms.Button
    Friend WithEvents btnBinListDeleteDocket As System.Windows.Forms.Button
    Friend WithEvents cmbBinListDockets As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtBinListBinCount As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnBinListDelete As System.Windows.Forms.Button
    Friend WithEvents btnBinListBack As System.Windows.Forms.Button
    Friend WithEvents grdBinList As System.Windows.Forms.DataGrid
    Friend WithEvents lblProcessDockets As System.Windows.Forms.Label
    Friend WithEvents btnConvertToFile As System.Windows.Forms.Button
    Friend WithEvents txtBatchedDockets As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents grdBatchedDockets As System.Windows.Forms.DataGrid
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtBinType As System.Windows.Forms.TextBox
    Friend WithEvents btnNewTruck As System.Windows.Forms.Button
    Friend WithEvents txtScannedExpectedQuantity As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtBinsScanned As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnBinList As System.Windows.Forms.Button
    Friend WithEvents btnScreen1Close As System.Windows.Forms.Button
    Friend WithEvents txtDateRecieved As System.Windows.Forms.TextBox
    Friend WithEvents txtExpectedQuantity As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBinLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtTruckCo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstCurrentYards As System.Windows.Forms.ListBox
    Friend WithEvents txtBinNumber As System.Windows.Forms.TextBox
    Friend WithEvents tabSelect As System.Windows.Forms.TabPage
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents lblMasterdataSelection As System.Windows.Forms.Label
    Friend WithEvents lstMasterdata As System.Windows.Forms.ListBox
    Friend WithEvents txtNSSType As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.TabControl1 = New System.Windows.Forms.TabControl
    Me.tabNew = New System.Windows.Forms.TabPage
    Me.txtNSSType = New System.Windows.Forms.TextBox
    Me.txtBinLocation = New System.Windows.Forms.TextBox
    Me.txtTruckCo = New System.Windows.Forms.TextBox
    Me.Label5 = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.lstCurrentYards = New System.Windows.Forms.ListBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.txtDateRecieved = New System.Windows.Forms.TextBox
    Me.txtExpectedQuantity = New System.Windows.Forms.TextBox
    Me.Label6 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.txtBinType = New System.Windows.Forms.TextBox
    Me.btnNewTruck = New System.Windows.Forms.Button
    Me.txtScannedExpectedQuantity = New System.Windows.Forms.TextBox
    Me.Label11 = New System.Windows.Forms.Label
    Me.txtBinsScanned = New System.Windows.Forms.TextBox
    Me.Label10 = New System.Windows.Forms.Label
    Me.Label7 = New System.Windows.Forms.Label
    Me.txtBinNumber = New System.Windows.Forms.TextBox
    Me.Label8 = New System.Windows.Forms.Label
    Me.btnBinList = New System.Windows.Forms.Button
    Me.btnScreen1Close = New System.Windows.Forms.Button
    Me.txtDocketNumber = New System.Windows.Forms.TextBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.tabView = New System.Windows.Forms.TabPage
    Me.btnBinListProcessDockets = New System.Windows.Forms.Button
    Me.btnBinListDeleteDocket = New System.Windows.Forms.Button
    Me.cmbBinListDockets = New System.Windows.Forms.ComboBox
    Me.Label13 = New System.Windows.Forms.Label
    Me.txtBinListBinCount = New System.Windows.Forms.TextBox
    Me.Label12 = New System.Windows.Forms.Label
    Me.btnBinListDelete = New System.Windows.Forms.Button
    Me.btnBinListBack = New System.Windows.Forms.Button
    Me.grdBinList = New System.Windows.Forms.DataGrid
    Me.tabProcess = New System.Windows.Forms.TabPage
    Me.lblProcessDockets = New System.Windows.Forms.Label
    Me.btnConvertToFile = New System.Windows.Forms.Button
    Me.txtBatchedDockets = New System.Windows.Forms.TextBox
    Me.Label14 = New System.Windows.Forms.Label
    Me.grdBatchedDockets = New System.Windows.Forms.DataGrid
    Me.btnNew = New System.Windows.Forms.Button
    Me.Button1 = New System.Windows.Forms.Button
    Me.tabSelect = New System.Windows.Forms.TabPage
    Me.btnSelect = New System.Windows.Forms.Button
    Me.lblMasterdataSelection = New System.Windows.Forms.Label
    Me.lstMasterdata = New System.Windows.Forms.ListBox
    '
    'TabControl1
    '
    Me.TabControl1.Controls.Add(Me.tabNew)
    Me.TabControl1.Controls.Add(Me.tabView)
    Me.TabControl1.Controls.Add(Me.tabProcess)
    Me.TabControl1.Controls.Add(Me.tabSelect)
    Me.TabControl1.SelectedIndex = 0
    Me.TabControl1.Size = New System.Drawing.Size(514, 324)
    '
    'tabNew
    '
    Me.tabNew.Controls.Add(Me.txtNSSType)
    Me.tabNew.Controls.Add(Me.txtBinLocation)
    Me.tabNew.Controls.Add(Me.txtTruckCo)
    Me.tabNew.Controls.Add(Me.Label5)
    Me.tabNew.Controls.Add(Me.Label3)
    Me.tabNew.Controls.Add(Me.lstCurrentYards)
    Me.tabNew.Controls.Add(Me.Label2)
    Me.tabNew.Controls.Add(Me.txtDateRecieved)
    Me.tabNew.Controls.Add(Me.txtExpectedQuantity)
    Me.tabNew.Controls.Add(Me.Label6)
    Me.tabNew.Controls.Add(Me.Label4)
    Me.tabNew.Controls.Add(Me.txtBinType)
    Me.tabNew.Controls.Add(Me.btnNewTruck)
    Me.tabNew.Controls.Add(Me.txtScannedExpectedQuantity)
    Me.tabNew.Controls.Add(Me.Label11)
    Me.tabNew.Controls.Add(Me.txtBinsScanned)
    Me.tabNew.Controls.Add(Me.Label10)
    Me.tabNew.Controls.Add(Me.Label7)
    Me.tabNew.Controls.Add(Me.txtBinNumber)
    Me.tabNew.Controls.Add(Me.Label8)
    Me.tabNew.Controls.Add(Me.btnBinList)
    Me.tabNew.Controls.Add(Me.btnScreen1Close)
    Me.tabNew.Controls.Add(Me.txtDocketNumber)
    Me.tabNew.Controls.Add(Me.Label1)
    Me.tabNew.Location = New System.Drawing.Point(4, 4)
    Me.tabNew.Size = New System.Drawing.Size(506, 298)
    Me.tabNew.Text = "New"
    '
    'txtNSSType
    '
    Me.txtNSSType.Location = New System.Drawing.Point(108, 81)
    Me.txtNSSType.Size = New System.Drawing.Size(128, 20)
    Me.txtNSSType.Text = ""
    '
    'txtBinLocation
    '
    Me.txtBinLocation.Location = New System.Drawing.Point(108, 56)
    Me.txtBinLocation.Size = New System.Drawing.Size(128, 20)
    Me.txtBinLocation.Text = ""
    '
    'txtTruckCo
    '
    Me.txtTruckCo.Location = New System.Drawing.Point(108, 31)
    Me.txtTruckCo.Size = New System.Drawing.Size(128, 20)
    Me.txtTruckCo.Text = ""
    '
    'Label5
    '
    Me.Label5.Location = New System.Drawing.Point(8, 58)
    Me.Label5.Size = New System.Drawing.Size(93, 16)
    Me.Label5.Text = "Target Location:"
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(8, 32)
    Me.Label3.Size = New System.Drawing.Size(92, 16)
    Me.Label3.Text = "Truck Company:"
    '
    'lstCurrentYards
    '
    Me.lstCurrentYards.Location = New System.Drawing.Point(156, 106)
    Me.lstCurrentYards.Size = New System.Drawing.Size(80, 54)
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(8, 135)
    Me.Label2.Size = New System.Drawing.Size(96, 16)
    Me.Label2.Text = "Yard(s) :"
    '
    'txtDateRecieved
    '
    Me.txtDateRecieved.Location = New System.Drawing.Point(288, 24)
    Me.txtDateRecieved.ReadOnly = True
    Me.txtDateRecieved.Size = New System.Drawing.Size(128, 20)
    Me.txtDateRecieved.Text = ""
    '
    'txtExpectedQuantity
    '
    Me.txtExpectedQuantity.Location = New System.Drawing.Point(108, 106)
    Me.txtExpectedQuantity.Size = New System.Drawing.Size(36, 20)
    Me.txtExpectedQuantity.Text = ""
    '
    'Label6
    '
    Me.Label6.Location = New System.Drawing.Point(7, 82)
    Me.Label6.Size = New System.Drawing.Size(88, 16)
    Me.Label6.Text = "NSS Type :"
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(8, 111)
    Me.Label4.Size = New System.Drawing.Size(88, 16)
    Me.Label4.Text = "Expected Qty:"
    '
    'txtBinType
    '
    Me.txtBinType.Location = New System.Drawing.Point(94, 185)
    Me.txtBinType.Size = New System.Drawing.Size(142, 20)
    Me.txtBinType.Text = ""
    '
    'btnNewTruck
    '
    Me.btnNewTruck.Location = New System.Drawing.Point(168, 241)
    Me.btnNewTruck.Size = New System.Drawing.Size(68, 24)
    Me.btnNewTruck.Text = "New"
    '
    'txtScannedExpectedQuantity
    '
    Me.txtScannedExpectedQuantity.Location = New System.Drawing.Point(212, 161)
    Me.txtScannedExpectedQuantity.ReadOnly = True
    Me.txtScannedExpectedQuantity.Size = New System.Drawing.Size(24, 20)
    Me.txtScannedExpectedQuantity.Text = "0"
    '
    'Label11
    '
    Me.Label11.Location = New System.Drawing.Point(187, 161)
    Me.Label11.Size = New System.Drawing.Size(19, 12)
    Me.Label11.Text = "Of"
    '
    'txtBinsScanned
    '
    Me.txtBinsScanned.Location = New System.Drawing.Point(157, 161)
    Me.txtBinsScanned.ReadOnly = True
    Me.txtBinsScanned.Size = New System.Drawing.Size(24, 20)
    Me.txtBinsScanned.Text = "0"
    '
    'Label10
    '
    Me.Label10.Location = New System.Drawing.Point(6, 161)
    Me.Label10.Size = New System.Drawing.Size(140, 12)
    Me.Label10.Text = "No. Of Bins Scanned:"
    '
    'Label7
    '
    Me.Label7.Location = New System.Drawing.Point(6, 185)
    Me.Label7.Size = New System.Drawing.Size(59, 16)
    Me.Label7.Text = "Bin Type:"
    '
    'txtBinNumber
    '
    Me.txtBinNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
    Me.txtBinNumber.Location = New System.Drawing.Point(54, 209)
    Me.txtBinNumber.Size = New System.Drawing.Size(182, 29)
    Me.txtBinNumber.Text = ""
    '
    'Label8
    '
    Me.Label8.Location = New System.Drawing.Point(6, 209)
    Me.Label8.Size = New System.Drawing.Size(50, 32)
    Me.Label8.Text = "Bin Number:"
    '
    'btnBinList
    '
    Me.btnBinList.Location = New System.Drawing.Point(88, 241)
    Me.btnBinList.Size = New System.Drawing.Size(68, 24)
    Me.btnBinList.Text = "Bin List"
    '
    'btnScreen1Close
    '
    Me.btnScreen1Close.Location = New System.Drawing.Point(8, 241)
    Me.btnScreen1Close.Size = New System.Drawing.Size(68, 24)
    Me.btnScreen1Close.Text = "Close"
    '
    'txtDocketNumber
    '
    Me.txtDocketNumber.Location = New System.Drawing.Point(108, 6)
    Me.txtDocketNumber.Size = New System.Drawing.Size(128, 20)
    Me.txtDocketNumber.Text = ""
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(8, 7)
    Me.Label1.Size = New System.Drawing.Size(96, 16)
    Me.Label1.Text = "Docket Number :"
    '
    'tabView
    '
    Me.tabView.Controls.Add(Me.btnBinListProcessDockets)
    Me.tabView.Controls.Add(Me.btnBinListDeleteDocket)
    Me.tabView.Controls.Add(Me.cmbBinListDockets)
    Me.tabView.Controls.Add(Me.Label13)
    Me.tabView.Controls.Add(Me.txtBinListBinCount)
    Me.tabView.Controls.Add(Me.Label12)
    Me.tabView.Controls.Add(Me.btnBinListDelete)
    Me.tabView.Controls.Add(Me.btnBinListBack)
    Me.tabView.Controls.Add(Me.grdBinList)
    Me.tabView.Location = New System.Drawing.Point(4, 4)
    Me.tabView.Size = New System.Drawing.Size(506, 298)
    Me.tabView.Text = "View"
    '
    'btnBinListProcessDockets
    '
    Me.btnBinListProcessDockets.Location = New System.Drawing.Point(120, 266)
    Me.btnBinListProcessDockets.Size = New System.Drawing.Size(108, 24)
    Me.btnBinListProcessDockets.Text = "Process Dockets"
    '
    'btnBinListDeleteDocket
    '
    Me.btnBinListDeleteDocket.Location = New System.Drawing.Point(120, 234)
    Me.btnBinListDeleteDocket.Size = New System.Drawing.Size(108, 24)
    Me.btnBinListDeleteDocket.Text = "Delete Docket"
    '
    'cmbBinListDockets
    '
    Me.cmbBinListDockets.Location = New System.Drawing.Point(104, 8)
    Me.cmbBinListDockets.Size = New System.Drawing.Size(128, 21)
    '
    'Label13
    '
    Me.Label13.Location = New System.Drawing.Point(8, 10)
    Me.Label13.Size = New System.Drawing.Size(100, 16)
    Me.Label13.Text = "Docket Number:"
    '
    'txtBinListBinCount
    '
    Me.txtBinListBinCount.Location = New System.Drawing.Point(192, 208)
    Me.txtBinListBinCount.ReadOnly = True
    Me.txtBinListBinCount.Size = New System.Drawing.Size(40, 20)
    Me.txtBinListBinCount.Text = ""
    '
    'Label12
    '
    Me.Label12.Location = New System.Drawing.Point(8, 216)
    Me.Label12.Size = New System.Drawing.Size(180, 12)
    Me.Label12.Text = "Number Of Bins On This Docket:"
    '
    'btnBinListDelete
    '
    Me.btnBinListDelete.Location = New System.Drawing.Point(8, 234)
    Me.btnBinListDelete.Size = New System.Drawing.Size(108, 24)
    Me.btnBinListDelete.Text = "Delete Bin"
    '
    'btnBinListBack
    '
    Me.btnBinListBack.Location = New System.Drawing.Point(8, 266)
    Me.btnBinListBack.Size = New System.Drawing.Size(108, 24)
    Me.btnBinListBack.Text = "Back"
    '
    'grdBinList
    '
    Me.grdBinList.Location = New System.Drawing.Point(8, 32)
    Me.grdBinList.Size = New System.Drawing.Size(224, 174)
    Me.grdBinList.Text = "DataGrid1"
    '
    'tabProcess
    '
    Me.tabProcess.Controls.Add(Me.lblProcessDockets)
    Me.tabProcess.Controls.Add(Me.btnConvertToFile)
    Me.tabProcess.Controls.Add(Me.txtBatchedDockets)
    Me.tabProcess.Controls.Add(Me.Label14)
    Me.tabProcess.Controls.Add(Me.grdBatchedDockets)
    Me.tabProcess.Controls.Add(Me.btnNew)
    Me.tabProcess.Controls.Add(Me.Button1)
    Me.tabProcess.Location = New System.Drawing.Point(4, 4)
    Me.tabProcess.Size = New System.Drawing.Size(506, 298)
    Me.tabProcess.Text = "Process"
    '
    'lblProcessDockets
    '
    Me.lblProcessDockets.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular)
    Me.lblProcessDockets.Location = New System.Drawing.Point(16, 203)
    Me.lblProcessDockets.Size = New System.Drawing.Size(220, 28)
    Me.lblProcessDockets.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'btnConvertToFile
    '
    Me.btnConvertToFile.Location = New System.Drawing.Point(8, 235)
    Me.btnConvertToFile.Size = New System.Drawing.Size(224, 24)
    Me.btnConvertToFile.Text = "Convert to File(s) and Send"
    '
    'txtBatchedDockets
    '
    Me.txtBatchedDockets.Location = New System.Drawing.Point(128, 7)
    Me.txtBatchedDockets.ReadOnly = True
    Me.txtBatchedDockets.Size = New System.Drawing.Size(104, 20)
    Me.txtBatchedDockets.Text = ""
    '
    'Label14
    '
    Me.Label14.Location = New System.Drawing.Point(8, 11)
    Me.Label14.Size = New System.Drawing.Size(120, 16)
    Me.Label14.Text = "Batched Dockets:"
    '
    'grdBatchedDockets
    '
    Me.grdBatchedDockets.Location = New System.Drawing.Point(8, 33)
    Me.grdBatchedDockets.Size = New System.Drawing.Size(224, 164)
    Me.grdBatchedDockets.Text = "DataGrid1"
    '
    'btnNew
    '
    Me.btnNew.Location = New System.Drawing.Point(120, 267)
    Me.btnNew.Size = New System.Drawing.Size(108, 24)
    Me.btnNew.Text = "New"
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(8, 267)
    Me.Button1.Size = New System.Drawing.Size(108, 24)
    Me.Button1.Text = "Close"
    '
    'tabSelect
    '
    Me.tabSelect.Controls.Add(Me.btnSelect)
    Me.tabSelect.Controls.Add(Me.lblMasterdataSelection)
    Me.tabSelect.Controls.Add(Me.lstMasterdata)
    Me.tabSelect.Location = New System.Drawing.Point(4, 4)
    Me.tabSelect.Size = New System.Drawing.Size(506, 298)
    Me.tabSelect.Text = "Select"
    '
    'btnSelect
    '
    Me.btnSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular)
    Me.btnSelect.Location = New System.Drawing.Point(8, 232)
    Me.btnSelect.Size = New System.Drawing.Size(224, 60)
    Me.btnSelect.Text = "Select"
    '
    'lblMasterdataSelection
    '
    Me.lblMasterdataSelection.Location = New System.Drawing.Point(8, 8)
    Me.lblMasterdataSelection.Size = New System.Drawing.Size(220, 20)
    Me.lblMasterdataSelection.Text = "Please make your selection:"
    '
    'lstMasterdata
    '
    Me.lstMasterdata.Location = New System.Drawing.Point(8, 32)
    Me.lstMasterdata.Size = New System.Drawing.Size(224, 197)
    '
    'NSSBinReciept
    '
    Me.ClientSize = New System.Drawing.Size(514, 325)
    Me.ControlBox = False
    Me.Controls.Add(Me.TabControl1)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Text = "NSSBinReciept"

  End Sub

End Class
