' A Windows Forms form whose WithEvents fields hold its tab control, tab pages, text boxes, data
' grids, a list box, a combo box, check boxes, buttons, labels and a progress bar, alongside
' private fields of type String, Date, Long, Boolean, Collection, DataSet and Object. The
' constructor runs InitializeComponent, and Dispose hands straight to the base form. With Option
' Strict Off, late-bound calls and implicit narrowing conversions compile here, so a bad
' conversion fails only at run time.
Option Strict Off
Option Explicit On 

Imports HHP.DataCollection.Common
Imports System.Data.SqlServerCe
Imports HHP.DataCollection.Decoding
Imports IxnoLor.CConfig
Imports System.Web
Imports System.Security.Cryptography

Partial Public Class GarnevikBinReceipts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events with Handles clauses. Assigning a
    ''' new control to one of these fields moves those handlers from the old control to the new one,
    ''' and setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents txtTab3DatePickedYear As System.Windows.Forms.TextBox
    Friend WithEvents tabNewTruck As System.Windows.Forms.TabPage
    Friend WithEvents tabGarnevikBins As System.Windows.Forms.TabControl
    Friend WithEvents btnBinListDeleteDocket As System.Windows.Forms.Button
    Friend WithEvents tabProcessDockets As System.Windows.Forms.TabPage
    Friend WithEvents cmbBinListDockets As System.Windows.Forms.ComboBox
    Friend WithEvents txtBinListBinCount As System.Windows.Forms.TextBox
    Friend WithEvents btnBinListDelete As System.Windows.Forms.Button
    Friend WithEvents btnBinListBack As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnConvertToFile As System.Windows.Forms.Button
    Friend WithEvents txtBatchedDockets As System.Windows.Forms.TextBox
    Friend WithEvents grdBatchedDockets As System.Windows.Forms.DataGrid
    Friend WithEvents txtBinType As System.Windows.Forms.TextBox
    Friend WithEvents btnNewTruck As System.Windows.Forms.Button
    Friend WithEvents btnBinList As System.Windows.Forms.Button
    Friend WithEvents txtTab4ExpectedQuantity As System.Windows.Forms.TextBox
    Friend WithEvents chkTab3EndTruck As System.Windows.Forms.CheckBox
    Friend WithEvents txtBinLocation As System.Windows.Forms.TextBox
    Friend WithEvents chkTab4EndTruck As System.Windows.Forms.CheckBox
    Friend WithEvents txtTruckCo As System.Windows.Forms.TextBox
    Friend WithEvents txtDatePickedDay As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtDatePickedMonth As System.Windows.Forms.TextBox
    Friend WithEvents txtDatePickedYear As System.Windows.Forms.TextBox
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTab2DatePickedYear As System.Windows.Forms.TextBox
    Friend WithEvents lblMasterdataSelection As System.Windows.Forms.Label
    Friend WithEvents txtTab2DatePickedMonth As System.Windows.Forms.TextBox
    Friend WithEvents lstMasterdata As System.Windows.Forms.ListBox
    Friend WithEvents txtTab2DatePickedDay As System.Windows.Forms.TextBox
    Friend WithEvents txtTab3DatePickedMonth As System.Windows.Forms.TextBox
    Friend WithEvents txtTab3DatePickedDay As System.Windows.Forms.TextBox
    Friend WithEvents txtTab4DatePickedYear As System.Windows.Forms.TextBox
    Friend WithEvents txtTab4DatePickedMonth As System.Windows.Forms.TextBox
    Friend WithEvents txtTab4DatePickedDay As System.Windows.Forms.TextBox
    Friend WithEvents tabMasterDataSelect As System.Windows.Forms.TabPage
    Friend WithEvents txtTab2TruckCo As System.Windows.Forms.TextBox
    Friend WithEvents txtTab3TruckCo As System.Windows.Forms.TextBox
    Friend WithEvents grdBinList As System.Windows.Forms.DataGrid
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtTab4TruckCo As System.Windows.Forms.TextBox
    Friend WithEvents txtPickCo As System.Windows.Forms.TextBox
    Friend WithEvents txtTab2PickCo As System.Windows.Forms.TextBox
    Friend WithEvents txtTab3PickCo As System.Windows.Forms.TextBox
    Friend WithEvents txtTab4PickCo As System.Windows.Forms.TextBox
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents txtTab2BinLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtTab3BinLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtTab4BinLocation As System.Windows.Forms.TextBox
    Friend WithEvents tabViewDockets As System.Windows.Forms.TabPage
    Friend WithEvents lblTruckNo As System.Windows.Forms.Label
    Friend WithEvents btnScreen1Close As System.Windows.Forms.Button
    Friend WithEvents txtBinPickedDateMonth As System.Windows.Forms.TextBox
    Friend WithEvents txtBinPickedDateDay As System.Windows.Forms.TextBox
    Friend WithEvents txtBinPickedDateYear As System.Windows.Forms.TextBox
    Friend WithEvents proLoading As System.Windows.Forms.ProgressBar
    Friend WithEvents txtTruckNo As System.Windows.Forms.TextBox

#Region "Variables"
    Private mszScan As String
    ''' <summary>
    ''' Until assigned, each Date field holds Date's default, the minimum DateTime value, rather
    ''' than Nothing.
    ''' </summary>
    Private mdteDatePicked As Date
    Private mdteDateRecieved As Date
    ''' <summary>
    ''' Long is a 64-bit integer in VB and starts at zero.
    ''' </summary>
    Private mlTruckDocketTabPage As Long
    ''' <summary>
    ''' These are Microsoft.VisualBasic.Collection objects, whose indexes start at 1 and whose
    ''' string keys match without regard to case. They stay Nothing until created.
    ''' </summary>
    Private mcolTruckDockets As Collection
    Private mobjGarnevikBinReceiptSettings As cGarnevikBinReceiptSettings
    Private mcolTabPageOrder As Collection
    ''' <summary>
    ''' The DataSet stays Nothing until one is assigned, so any use before that raises a
    ''' NullReferenceException.
    ''' </summary>
    Private mdstMasterdata As DataSet
    Private mszMasterdataTableSelection As String
#End Region
    Private mobjSender As System.Object
    Private msz9000SeriesYard As String
    Private mszDocketNoPrefix As String
    Private mszTruckCoPrefix As String
    Private mszPickGangPrefix As String
    Private mszBinLocationPrefix As String
    Private mszBinNumberPrefix As String
    Private mszCurrent9000SeriesYard As String
    Private mbClearTextBox As Boolean
    Private mdteBinDatePicked As Date
    ''' <summary>
    ''' The explicit False is the same as Boolean's default. Field initializers run before the
    ''' constructor body, so both flags are already False when InitializeComponent is called.
    ''' </summary>
    Private mbValidScannedDocketNo As Boolean = False
    Private mbValidScannedTruckCo As Boolean = False

    ''' <summary>
    ''' InitializeComponent is called first, so the control fields are set before any other code in
    ''' the constructor could use them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Passing disposing through to the base Form lets it dispose the controls in its Controls
    ''' collection when disposing is True. The form adds no cleanup of its own here, so objects held
    ''' in its private fields are not released by this method.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

End Class
