' Builds the main form of the program from Windows Forms controls and keeps the airstrip record it
' works on. The constructor creates the designer controls and then runs Initialize. Dispose
' releases the designer component container. The declared controls are a menu bar, a toolbar, a
' refresh timer and three tab pages for satellite image, contact and airstrip-detail fields.
' Private fields at the end hold the current AirstripsDB.Airstrip, a FormRestore object and
' Boolean flags with fixed starting values. Option Explicit On makes every variable need a
' declaration before use.
Option Explicit On


Imports Microsoft
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO

Imports ImageEditor
Imports System.Data.Common
Imports System.Threading

Imports AirstripsDB


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The base Form constructor runs first, so the window handle infrastructure exists before any
    ''' child control is created and added.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Initialize runs only after InitializeComponent has returned, so any code in it can rely
        ' on every designer control below already being created and placed on the form.
        Initialize()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing argument is True for an explicit Dispose call and False when called from
        ' the finalizer, where other managed objects may already be collected. Only the True case
        ' touches the component container.
        If disposing Then
            ' The container is Nothing when the designer added no components that need it, so the
            ' check avoids a NullReferenceException.
            If Not (components Is Nothing) Then components.Dispose()
        End If

        ' The base call runs in both branches so the Form releases its own window handle and
        ' resources whichever way Dispose was reached.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods elsewhere in this class attach to these controls' events with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tbrMain As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms timer raises its Tick event on the UI thread, so a handler for it can update
    ''' these controls directly.
    ''' </summary>
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents btnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuActivateComputerLicences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAirstripDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSatelliteImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSnapshotFromClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSnapshotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSatelliteImageSavedDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabSatelliteImage As System.Windows.Forms.TabPage
    Friend WithEvents picSatelliteImage As System.Windows.Forms.PictureBox
    Friend WithEvents tabContacts As System.Windows.Forms.TabPage

    Friend WithEvents lblContactName As System.Windows.Forms.Label
    Friend WithEvents txtContactName As System.Windows.Forms.TextBox
    Friend WithEvents txtOwnerName As System.Windows.Forms.TextBox
    Friend WithEvents txtContactPhone As System.Windows.Forms.TextBox
    Friend WithEvents txtOwnerPhone As System.Windows.Forms.TextBox
    Friend WithEvents txtContactMobile As System.Windows.Forms.TextBox
    Friend WithEvents txtOwnerMobile As System.Windows.Forms.TextBox
    Friend WithEvents txtContactFax As System.Windows.Forms.TextBox
    Friend WithEvents txtOwnerFax As System.Windows.Forms.TextBox
    Friend WithEvents lblOwner As System.Windows.Forms.Label
    Friend WithEvents lblContactPhone As System.Windows.Forms.Label
    Friend WithEvents lblOwnerPhone As System.Windows.Forms.Label
    Friend WithEvents lblContactMobile As System.Windows.Forms.Label
    Friend WithEvents lblOwnerFax As System.Windows.Forms.Label
    Friend WithEvents lblOwnerMobile As System.Windows.Forms.Label
    Friend WithEvents lblContactFax As System.Windows.Forms.Label

    Friend WithEvents tabAirstripDetails As System.Windows.Forms.TabPage
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtDebugZoom As System.Windows.Forms.TextBox
    Friend WithEvents txtReferenceLowestSafeAltitude As System.Windows.Forms.TextBox
    Friend WithEvents txtReferenceDistance As System.Windows.Forms.TextBox
    Friend WithEvents txtReferenceTrack As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The latitude and longitude fields use the Airstrips.CoordinateTextbox type rather than the
    ''' standard TextBox used by the other text fields.
    ''' </summary>
    Friend WithEvents txtLatitude As Airstrips.CoordinateTextbox
    Friend WithEvents txtLongitude As Airstrips.CoordinateTextbox
    Friend WithEvents txtWACName As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtElevation As System.Windows.Forms.TextBox
    Friend WithEvents txtLastInspectionBy As System.Windows.Forms.TextBox
    Friend WithEvents txtWACNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtAbbreviation As System.Windows.Forms.TextBox
    Friend WithEvents txtWindsock As System.Windows.Forms.TextBox
    Friend WithEvents txtMarkers As System.Windows.Forms.TextBox
    Friend WithEvents txtLighting As System.Windows.Forms.TextBox
    Friend WithEvents txtFuel As System.Windows.Forms.TextBox
    Friend WithEvents btnDebugZoom As System.Windows.Forms.Button
    Friend WithEvents lblReference As System.Windows.Forms.Label
    Friend WithEvents lblReference0Track As System.Windows.Forms.Label
    Friend WithEvents lblReference0LowestSafeAltitude As System.Windows.Forms.Label
    Friend WithEvents lblReference0Distance As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents txtSpecialProcedures As System.Windows.Forms.TextBox

#End Region

    ''' <summary>
    ''' This holds the airstrip object the form currently shows, typed from the AirstripsDB library
    ''' imported above.
    ''' </summary>
    Private pobjAirstrip As AirstripsDB.Airstrip
    Private pobjFormRestore As FormRestore

    ''' <summary>
    ''' A VB array declared with upper bound 1 has two elements. Here they are indices 0 and 1, both
    ''' starting False.
    ''' </summary>
    Private pbRunwayPromptForCreate(1) As Boolean

    ''' <summary>
    ''' The flag starts False, so the abbreviation counts as unedited until code elsewhere in the
    ''' class sets it.
    ''' </summary>
    Private pbAbbreviationEdited As Boolean = False

    ''' <summary>
    ''' Both runway flags start False, so a new form begins with no runway length or surface change
    ''' recorded.
    ''' </summary>
    Private pbRunwayLengthChanged As Boolean = False
    Private pbRunwaySurfaceChanged As Boolean = False

    ''' <summary>
    ''' Unlike the other flags, these two start True.
    ''' </summary>
    Private pbAirstripVisualObjectsAdd As Boolean = True
    Private pbAirstripVisualObjectsDelete As Boolean = True

End Class
