' Declares the fields and setup for a Windows Forms screen whose tab pages cover locations, the
' last transactions, messages and marshalling. The constructor builds the controls, and Dispose
' hands cleanup to the base form. The private fields hold the form's state: message text, a
' transaction DataSet, room and row tables, a message Collection and several flags.
Imports HHP.DataCollection.Common
Imports System.Xml.XPath
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Threading
Imports HHP.DataCollection.Decoding
Imports System.Data.SqlServerCe
Imports ATI.CF.Atomic
Imports Opennetcf
Imports Opennetcf.Win32
Imports OpenNetCf.Net

Partial Public Class RFIDLocations
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because none of the control fields below has an
    ''' initializer and each stays Nothing until it is assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Windows Form Designer generated code"

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Passes the disposing flag on to the base Form, so the base class's cleanup still runs
        ' when the form is disposed.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods bind to these controls with Handles clauses, and assigning a new
    ''' control to a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents lblAllocated As System.Windows.Forms.Label
    Friend WithEvents lblQuality As System.Windows.Forms.Label
    Friend WithEvents lblLastQuality As System.Windows.Forms.Label
    Friend WithEvents lblLastAllocated As System.Windows.Forms.Label
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents tabMarshalling As System.Windows.Forms.TabPage
    Friend WithEvents tabMessages As System.Windows.Forms.TabPage
    Friend WithEvents tabLast10Transactions As System.Windows.Forms.TabPage
    Friend WithEvents tabLocations As System.Windows.Forms.TabPage
    Friend WithEvents btnMessageComplete As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents txtRow As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents txtRoom As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents txtErrorMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtColumn As System.Windows.Forms.TextBox
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtEventType As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents datLastTransactions As System.Windows.Forms.DataGrid

#End Region

    ''' <summary>
    ''' Listeners attach with AddHandler, and the Close_FormEventHandler delegate sets the handler
    ''' signature.
    ''' </summary>
    Public Event Close_Form As Close_FormEventHandler
    ''' <summary>
    ''' Both message strings start as empty strings rather than Nothing.
    ''' </summary>
    Private mszRecievedConfirmationOfTransactionMessageToDisplay As String = ""
    Private mszDataAtCV30MessageToDisplay As String = ""
    Private mdatLastTransactions As DataSet         'Dataset of transactions for the query screen
    ''' <summary>
    ''' Holds only one DataRow at a time.
    ''' </summary>
    Private mrowDataRow As DataRow                  'For iterating through the dataset
    Private mszScan As String
    Private mLocationSettings As cLocationSettings      'Object containing settings for ini file
    Private mbAcceptInputFromUSBScanner As Boolean = False
    ''' <summary>
    ''' A Const, so its value is fixed at compile time and cannot be reassigned while the program
    ''' runs.
    ''' </summary>
    Private Const mszStopListening As String = "terminate"
    ''' <summary>
    ''' A Visual Basic Collection is indexed from 1, so the first message is mcolMessages(1); adding
    ''' a duplicate key throws.
    ''' </summary>
    Private mcolMessages As New Collection      'Collection of messages transmitted from KiwiPlus
    Private mszMessage As String            ' Message transmitted from Kiwiplus
    Private mbIsThereAPalletOnTheForks As Boolean       'True if there is a pallet on the forks
    ''' <summary>
    ''' Unlike mcolMessages, this Collection is not created with New, so it is Nothing until
    ''' something assigns it.
    ''' </summary>
    Private mcolRooms As Collection
    ''' <summary>
    ''' Both DataTables start as Nothing and must be assigned before any member is used.
    ''' </summary>
    Private mdatRoomData As System.Data.DataTable
    Private mdatRowData As System.Data.DataTable
    Private mszTransactionError As String
    ''' <summary>
    ''' A DateTime field defaults to DateTime.MinValue until it is set.
    ''' </summary>
    Private mdateTimeOfLastMessagesReceived As DateTime
    ''' <summary>
    ''' Boolean fields default to False, the same value mbFormIsLoading is given explicitly below.
    ''' </summary>
    Private mbNewMessage As Boolean
    Private mbComboIsLoading As Boolean
    Private mbFormIsLoading As Boolean = False

End Class
