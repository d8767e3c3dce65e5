' Declares part of a partial Windows Forms form for bin receipts: its constructor, its Dispose
' override, the WithEvents controls for a tabbed set of screens, and private fields that hold
' receipt state between events. The InputPanel field comes from Microsoft.WindowsCE.Forms, so the
' form is built for Windows CE devices. The constructor must run InitializeComponent before any
' code touches a control field, since until then every control field is Nothing. Option Strict Off
' allows late binding and implicit narrowing conversions in this file, while Option Explicit On
' still requires variables to be declared.
Option Strict Off
Option Explicit On

Partial Public Class MelnotiaBinReceipts
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	''' <summary>
	''' VB runs field initializers after MyBase.New() and before the rest of the body, so
	''' mdteRecieved and mdtePicked already hold the time of construction when InitializeComponent
	''' runs.
	''' </summary>
	Public Sub New()
		' Runs the Form base constructor; it must stay the first statement for the field
		' initializers to run in the order described above.
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' Only base class cleanup runs here. Form disposes its child controls when disposing is
		' True, which is the case for an explicit Dispose call. Anything else the form owns would
		' need releasing before this call.
		MyBase.Dispose(disposing)
	End Sub

	''' <summary>
	''' WithEvents lets handlers attach through Handles clauses. Assigning a new control to one of
	''' these fields detaches the handlers from the old control and attaches them to the new one, so
	''' replacing a control at run time keeps its events wired.
	''' </summary>
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents txtNote As System.Windows.Forms.TextBox
	Friend WithEvents btnDateFoward As System.Windows.Forms.Button
	Friend WithEvents btnDateBack As System.Windows.Forms.Button
	Friend WithEvents btnScreen1Next As System.Windows.Forms.Button
	''' <summary>
	''' The tab control is the container for the screens, and the TabPage fields are candidates for
	''' its pages; which page holds which controls is set where the controls are created and laid
	''' out.
	''' </summary>
	Friend WithEvents tabBinReciepts As System.Windows.Forms.TabControl
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents btnScreen1Close As System.Windows.Forms.Button
	Friend WithEvents btnScreen2Close As System.Windows.Forms.Button
	Friend WithEvents txtDateRecieved As System.Windows.Forms.TextBox
	Friend WithEvents txtNoOfBins As System.Windows.Forms.TextBox
	Friend WithEvents cmbTruckCo As System.Windows.Forms.ComboBox
	Friend WithEvents cmbPickCo As System.Windows.Forms.ComboBox
	Friend WithEvents txtScreen2ReceiptNo As System.Windows.Forms.TextBox
	Friend WithEvents txtReceiptNo As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen2DateRecieved As System.Windows.Forms.TextBox
#End Region


#Region " Variables "
	Private mszScan As String
	''' <summary>
	''' Each of these two initializers calls Now separately, so the two dates can differ by a few
	''' ticks even though both mean "now" at construction.
	''' </summary>
	Private mdteRecieved As Date = Now
	Private mdtePicked As Date = Now
	''' <summary>
	''' String fields start as Nothing, not as an empty string, until something assigns them; code
	''' that reads these two fields before the first scan must allow for Nothing.
	''' </summary>
	Private mszLastBinScanned As String
	''' <summary>
	''' An Integer field starts at zero, so the count is zero for a new form without any explicit
	''' reset.
	''' </summary>
	Private mnBinsScanned As Integer 'Number of bins scanned

	''' <summary>
	''' Stays Nothing until a DataSet is assigned, so reading its tables earlier throws a
	''' NullReferenceException.
	''' </summary>
	Private mdstMasterdata As DataSet
	''' <summary>
	''' This is the VB Collection type, whose items are indexed from 1 and can also be looked up by
	''' a string key; a duplicate key makes Add fail.
	''' </summary>
	Private mcolMaturityAreas As Collection

	'Receipt Type mlReceiptType
	'1 - normal
	'2 - manual bin packers
	'3 - pre-print manual
	'4 - pre-print manual bin packers
	Private mlReceiptType As Integer
	
	'Used to flag that bins scanned are for an existing receipt
	Private mbAppendBinsToAnExistingReceipt As Boolean = False

	'flag if a form is still loading
	Private mbFormIsLoading As Boolean

	'Flag used if a masterdata table is missing
	Private mbMissingMasterData As Boolean = False
	''' <summary>
	''' These constants are made of spaces rather than being empty, so they are not equal to
	''' String.Empty and have a length greater than zero. A check for blank text by length or by
	''' comparison with "" will not treat them as blank.
	''' </summary>
	Private Const BLANK_NOTE As String = " "
	Private Const MANUAL_BIN_PACKER As String = "         "
	Private Const CLEAR_LAST_BIN_SCANNED As String = "            "
	Private mszLastBin As String

#End Region


	''' <summary>
	''' Controls declared outside the region work like those inside it: each needs creating and
	''' placing on its tab page before use, or the field stays Nothing.
	''' </summary>
	Friend WithEvents Label37 As System.Windows.Forms.Label
	Friend WithEvents txtScreen4PickCo As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen3BinType As System.Windows.Forms.TextBox
	Friend WithEvents btnScreen6NewReceipt As System.Windows.Forms.Button
	Friend WithEvents txtScreen2TruckCo As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen3DatePicked As System.Windows.Forms.TextBox
	Friend WithEvents txtDatePicked As System.Windows.Forms.TextBox
	Friend WithEvents btnScreen6Manual As System.Windows.Forms.Button
	Friend WithEvents btnScreen6Print As System.Windows.Forms.Button
	Friend WithEvents btnScreen6Delete As System.Windows.Forms.Button
	Friend WithEvents btnScreen6ScanBins As System.Windows.Forms.Button
	Friend WithEvents btnScreen3Summary As System.Windows.Forms.Button
	Friend WithEvents btnScreen3List As System.Windows.Forms.Button
	Friend WithEvents btnScreen3Manual As System.Windows.Forms.Button
	Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents txtScreen3MaturityArea As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen3BinsScanned As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen3NoOfBins As System.Windows.Forms.TextBox
	Friend WithEvents cmbScreen4BinType As System.Windows.Forms.ComboBox
	Friend WithEvents txtScreen4ReceiptNo As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen4DateRecieved As System.Windows.Forms.TextBox
	Friend WithEvents cmbScreen4Variety As System.Windows.Forms.ComboBox
	Friend WithEvents cmbScreen4GrowMethod As System.Windows.Forms.ComboBox
	Friend WithEvents txtScreen4BinsScanned As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen4NoOfBins As System.Windows.Forms.TextBox
	Friend WithEvents btnScreen6Summary As System.Windows.Forms.Button
	Friend WithEvents btnScreen2New As System.Windows.Forms.Button
	Friend WithEvents txtScreen2MaturityArea As System.Windows.Forms.TextBox
	Friend WithEvents btnScreen3Scan As System.Windows.Forms.Button
	''' <summary>
	''' The two grids use the older DataGrid control, which formats columns only through
	''' DataGridTableStyle objects in its TableStyles collection.
	''' </summary>
	Friend WithEvents grdBinList As System.Windows.Forms.DataGrid
	Friend WithEvents grdSummary As System.Windows.Forms.DataGrid
	''' <summary>
	''' A DataGridTableStyle is applied only when its MappingName matches the name of the bound
	''' table or list; if the name does not match, the grid falls back to default columns.
	''' </summary>
	Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
	Friend WithEvents btnScreen5ScanBins As System.Windows.Forms.Button
	Friend WithEvents btnScreen5Manual As System.Windows.Forms.Button
	Friend WithEvents btnScreen5List As System.Windows.Forms.Button
	Friend WithEvents btnScreen5Print As System.Windows.Forms.Button
	Friend WithEvents btnScreen5NewReceipt As System.Windows.Forms.Button
	Friend WithEvents txtCurrentMaturityAreaCount As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen4BinNo As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen4MaurityArea As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen4Grower As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen4TruckCo As System.Windows.Forms.TextBox
	Friend WithEvents btnScreen4Close As System.Windows.Forms.Button
	Friend WithEvents txtScreen5DateRecieved As System.Windows.Forms.TextBox
	Friend WithEvents TxtScreen5PickCo As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen5TruckCo As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen5ReceiptNo As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen6ReceiptNo As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen6DateRecieved As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen6PickCo As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen6TruckCo As System.Windows.Forms.TextBox
	Friend WithEvents btnScreen4DateFoward As System.Windows.Forms.Button
	Friend WithEvents btnScreen4DateBack As System.Windows.Forms.Button
	Friend WithEvents proLoading As System.Windows.Forms.ProgressBar
	Friend WithEvents btnReceiptOut As System.Windows.Forms.Button
	Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
	Friend WithEvents txtScreen7ReceivingSite As System.Windows.Forms.TextBox
	Friend WithEvents Label49 As System.Windows.Forms.Label
	Friend WithEvents Label50 As System.Windows.Forms.Label
	Friend WithEvents Label51 As System.Windows.Forms.Label
	''' <summary>
	''' InputPanel controls the soft input panel on the device; setting Enabled shows or hides the
	''' on-screen keyboard, and its Bounds give the area the keyboard covers.
	''' </summary>
	Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
	Friend WithEvents Label52 As System.Windows.Forms.Label
	Friend WithEvents Label53 As System.Windows.Forms.Label
	Friend WithEvents txtScreen7BinsScanned As System.Windows.Forms.TextBox
	Friend WithEvents Label54 As System.Windows.Forms.Label
	Friend WithEvents btnScreen7Close As System.Windows.Forms.Button
	Friend WithEvents txtScreen7BinNumber As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen7Variety As System.Windows.Forms.TextBox
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents txtScreen7GrowMethod As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen7Grower As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen7ScanBin As System.Windows.Forms.TextBox
	Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
	Friend WithEvents txtScreen7NoOfBins As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen7NoOfBinsToScan As System.Windows.Forms.TextBox
	Friend WithEvents btnScreen7Scan As System.Windows.Forms.Button
	Friend WithEvents txtBinNumber As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen2PickCo As System.Windows.Forms.TextBox
	Friend WithEvents btnScreen2Back As System.Windows.Forms.Button
	Friend WithEvents btnChangeMtyArea As System.Windows.Forms.Button
	Friend WithEvents txtScanBin As System.Windows.Forms.TextBox
	Friend WithEvents txtVariety As System.Windows.Forms.TextBox
	Friend WithEvents txtGrowMethod As System.Windows.Forms.TextBox
	Friend WithEvents txtGrower As System.Windows.Forms.TextBox
	''' <summary>
	''' The form's menu bar is a MainMenu rather than a MenuStrip, which matches the Windows CE
	''' forms support used here.
	''' </summary>
	Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
	Friend WithEvents Label38 As System.Windows.Forms.Label
	Friend WithEvents btnScreen6Close As System.Windows.Forms.Button
	Friend WithEvents Label39 As System.Windows.Forms.Label
	Friend WithEvents btnScreen2DateBack As System.Windows.Forms.Button
	Friend WithEvents Label40 As System.Windows.Forms.Label
	Friend WithEvents btnScreen2DateFoward As System.Windows.Forms.Button
	Friend WithEvents Label41 As System.Windows.Forms.Label
	Friend WithEvents txtScreen2NoOfBins As System.Windows.Forms.TextBox
	Friend WithEvents btnScreen3New As System.Windows.Forms.Button
	Friend WithEvents btnScreen5Close As System.Windows.Forms.Button
	Friend WithEvents Label42 As System.Windows.Forms.Label
	Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
	Friend WithEvents btnManualBinSave As System.Windows.Forms.Button
	Friend WithEvents txtScreen6NoOfBins As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen5NoOfBins As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen6BinsScanned As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen5BinsScanned As System.Windows.Forms.TextBox
	Friend WithEvents txtScreen4DatePicked As System.Windows.Forms.TextBox
	Friend WithEvents Label48 As System.Windows.Forms.Label
	Friend WithEvents Label47 As System.Windows.Forms.Label
	Friend WithEvents cmbBinType As System.Windows.Forms.ComboBox
	Friend WithEvents Label46 As System.Windows.Forms.Label
	Friend WithEvents Label45 As System.Windows.Forms.Label
	Friend WithEvents Label44 As System.Windows.Forms.Label
	Friend WithEvents txtScreen2BinsScanned As System.Windows.Forms.TextBox
	Friend WithEvents Label43 As System.Windows.Forms.Label

End Class
