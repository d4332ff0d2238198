Option Strict On

Imports System
Imports System.IO

Imports ImageEditor.Tools

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAirstripDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSatelliteImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveSnapshotFromClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearSnapshotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSatelliteImageSavedDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuActivateComputerLicences = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbrMain = New System.Windows.Forms.ToolStrip()
        Me.btnNew = New System.Windows.Forms.ToolStripButton()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPrint = New System.Windows.Forms.ToolStripButton()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.tabSatelliteImage = New System.Windows.Forms.TabPage()
        Me.picSatelliteImage = New System.Windows.Forms.PictureBox()
        Me.tabContacts = New System.Windows.Forms.TabPage()
        Me.lblContactName = New System.Windows.Forms.Label()
        Me.txtContactName = New System.Windows.Forms.TextBox()
        Me.txtOwnerName = New System.Windows.Forms.TextBox()
        Me.txtContactPhone = New System.Windows.Forms.TextBox()
        Me.txtOwnerPhone = New System.Windows.Forms.TextBox()
        Me.txtContactMobile = New System.Windows.Forms.TextBox()
        Me.txtOwnerMobile = New System.Windows.Forms.TextBox()
        Me.txtContactFax = New System.Windows.Forms.TextBox()
        Me.txtOwnerFax = New System.Windows.Forms.TextBox()
        Me.lblOwner = New System.Windows.Forms.Label()
        Me.lblContactPhone = New System.Windows.Forms.Label()
        Me.lblOwnerPhone = New System.Windows.Forms.Label()
        Me.lblContactMobile = New System.Windows.Forms.Label()
        Me.lblOwnerFax = New System.Windows.Forms.Label()
        Me.lblOwnerMobile = New System.Windows.Forms.Label()
        Me.lblContactFax = New System.Windows.Forms.Label()
        Me.tabAirstripDetails = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.txtSpecialProcedures = New System.Windows.Forms.TextBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.lblSpecialProcedures = New System.Windows.Forms.Label()
        Me.txtDebugZoom = New System.Windows.Forms.TextBox()
        Me.txtReferenceLowestSafeAltitude = New System.Windows.Forms.TextBox()
        Me.txtReferenceDistance = New System.Windows.Forms.TextBox()
        Me.txtReferenceTrack = New System.Windows.Forms.TextBox()
        Me.txtLatitude = New CoordinateTextbox()
        Me.txtLongitude = New CoordinateTextbox()
        Me.txtWACName = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtElevation = New System.Windows.Forms.TextBox()
        Me.txtLastInspectionBy = New System.Windows.Forms.TextBox()
        Me.txtWACNumber = New System.Windows.Forms.TextBox()
        Me.txtAbbreviation = New System.Windows.Forms.TextBox()
        Me.txtWindsock = New System.Windows.Forms.TextBox()
        Me.txtMarkers = New System.Windows.Forms.TextBox()
        Me.txtLighting = New System.Windows.Forms.TextBox()
        Me.txtFuel = New System.Windows.Forms.TextBox()
        Me.btnDebugZoom = New System.Windows.Forms.Button()
        Me.lblReference = New System.Windows.Forms.Label()
        Me.lblReference0Track = New System.Windows.Forms.Label()
        Me.lblReference0LowestSafeAltitude = New System.Windows.Forms.Label()
        Me.lblReference0Distance = New System.Windows.Forms.Label()
        Me.tbrAirstripEditor = New ImageEditor.Tools.Toolbar()
        Me.wsAirstrip = New ImageEditor.Workspace()
        Me.dtpLastInspectionDate = New DateTimePickerNullable()
        Me.grpStrip2 = New System.Windows.Forms.GroupBox()
        Me.txtRunway1Direction = New RunwayDirectionTextbox()
        Me.lblRunway2Slope = New System.Windows.Forms.Label()
        Me.txtRunway1Slope = New System.Windows.Forms.TextBox()
        Me.txtRunway1StripWidth = New System.Windows.Forms.TextBox()
        Me.lblRunway2StripWidth = New System.Windows.Forms.Label()
        Me.txtRunway1Width = New System.Windows.Forms.TextBox()
        Me.lblRunway2LengthMeters = New System.Windows.Forms.Label()
        Me.lblRunway2Width = New System.Windows.Forms.Label()
        Me.lblRunway2StripWidthMeters = New System.Windows.Forms.Label()
        Me.lblRunway2WidthMeters = New System.Windows.Forms.Label()
        Me.lblRunway2Length = New System.Windows.Forms.Label()
        Me.txtRunway1Length = New System.Windows.Forms.TextBox()
        Me.lblRunway2Direction = New System.Windows.Forms.Label()
        Me.cmbRunway1Surfaces = New System.Windows.Forms.ComboBox()
        Me.lblSurface = New System.Windows.Forms.Label()
        Me.chkFuel = New System.Windows.Forms.CheckBox()
        Me.chkLighting = New System.Windows.Forms.CheckBox()
        Me.chkMarkers = New System.Windows.Forms.CheckBox()
        Me.chkWindsock = New System.Windows.Forms.CheckBox()
        Me.grpStrip1 = New System.Windows.Forms.GroupBox()
        Me.txtRunway0Direction = New RunwayDirectionTextbox()
        Me.lblRunway1Slope = New System.Windows.Forms.Label()
        Me.txtRunway0Slope = New System.Windows.Forms.TextBox()
        Me.txtRunway0StripWidth = New System.Windows.Forms.TextBox()
        Me.lblRunway1StripWidth = New System.Windows.Forms.Label()
        Me.txtRunway0Width = New System.Windows.Forms.TextBox()
        Me.lblRunway1LengthMeters = New System.Windows.Forms.Label()
        Me.lblRunway1Width = New System.Windows.Forms.Label()
        Me.lblRunway1StripWidthMeters = New System.Windows.Forms.Label()
        Me.lblRunway1WidthMeters = New System.Windows.Forms.Label()
        Me.lblRunway1Length = New System.Windows.Forms.Label()
        Me.txtRunway0Length = New System.Windows.Forms.TextBox()
        Me.cmbRunway0Surfaces = New System.Windows.Forms.ComboBox()
        Me.lblRunway1Direction = New System.Windows.Forms.Label()
        Me.lblRunway1Surface = New System.Windows.Forms.Label()
        Me.lblElevationFeet = New System.Windows.Forms.Label()
        Me.cmbState = New System.Windows.Forms.ComboBox()
        Me.cmbCategory = New System.Windows.Forms.ComboBox()
        Me.lblLongitudeLatitude = New System.Windows.Forms.Label()
        Me.lblLastInspectionDate = New System.Windows.Forms.Label()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.lblElevation = New System.Windows.Forms.Label()
        Me.lblInspectedBy = New System.Windows.Forms.Label()
        Me.lblState = New System.Windows.Forms.Label()
        Me.lblMACChart = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.tabAirstrip = New System.Windows.Forms.TabControl()
        Me.mnuMain.SuspendLayout()
        Me.tbrMain.SuspendLayout()
        Me.tabSatelliteImage.SuspendLayout()
        CType(Me.picSatelliteImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabContacts.SuspendLayout()
        Me.tabAirstripDetails.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpStrip2.SuspendLayout()
        Me.grpStrip1.SuspendLayout()
        Me.tabAirstrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuSatelliteImage, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(979, 24)
        Me.mnuMain.TabIndex = 7
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuSave, Me.mnuFind, Me.mnuAirstripDelete, Me.ToolStripSeparator2, Me.mnuFileImport, Me.ToolStripMenuItem2, Me.mnuPrint, Me.mnuPrintAll, Me.mnuSep1, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuNew
        '
        Me.mnuNew.Image = CType(resources.GetObject("mnuNew.Image"), System.Drawing.Image)
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuNew.Size = New System.Drawing.Size(136, 22)
        Me.mnuNew.Text = "New"
        '
        'mnuSave
        '
        Me.mnuSave.Image = CType(resources.GetObject("mnuSave.Image"), System.Drawing.Image)
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSave.Size = New System.Drawing.Size(136, 22)
        Me.mnuSave.Text = "Save"
        '
        'mnuFind
        '
        Me.mnuFind.Image = CType(resources.GetObject("mnuFind.Image"), System.Drawing.Image)
        Me.mnuFind.Name = "mnuFind"
        Me.mnuFind.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuFind.Size = New System.Drawing.Size(136, 22)
        Me.mnuFind.Text = "Find"
        '
        'mnuAirstripDelete
        '
        Me.mnuAirstripDelete.Image = CType(resources.GetObject("mnuAirstripDelete.Image"), System.Drawing.Image)
        Me.mnuAirstripDelete.Name = "mnuAirstripDelete"
        Me.mnuAirstripDelete.Size = New System.Drawing.Size(136, 22)
        Me.mnuAirstripDelete.Text = "Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(133, 6)
        '
        'mnuFileImport
        '
        Me.mnuFileImport.Image = CType(resources.GetObject("mnuFileImport.Image"), System.Drawing.Image)
        Me.mnuFileImport.Name = "mnuFileImport"
        Me.mnuFileImport.Size = New System.Drawing.Size(136, 22)
        Me.mnuFileImport.Text = "Import"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(133, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Image = CType(resources.GetObject("mnuPrint.Image"), System.Drawing.Image)
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuPrint.Size = New System.Drawing.Size(136, 22)
        Me.mnuPrint.Text = "Print"
        '
        'mnuPrintAll
        '
        Me.mnuPrintAll.Image = CType(resources.GetObject("mnuPrintAll.Image"), System.Drawing.Image)
        Me.mnuPrintAll.Name = "mnuPrintAll"
        Me.mnuPrintAll.Size = New System.Drawing.Size(136, 22)
        Me.mnuPrintAll.Text = "Print All"
        '
        'mnuSep1
        '
        Me.mnuSep1.Name = "mnuSep1"
        Me.mnuSep1.Size = New System.Drawing.Size(133, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(136, 22)
        Me.mnuExit.Text = "Exit"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(47, 20)
        Me.mnuEdit.Text = "Editor"
        '
        'mnuSatelliteImage
        '
        Me.mnuSatelliteImage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveSnapshotFromClipboard, Me.ClearSnapshotToolStripMenuItem, Me.mnuSatelliteImageSavedDate})
        Me.mnuSatelliteImage.Name = "mnuSatelliteImage"
        Me.mnuSatelliteImage.Size = New System.Drawing.Size(90, 20)
        Me.mnuSatelliteImage.Text = "Satellite Image"
        '
        'SaveSnapshotFromClipboard
        '
        Me.SaveSnapshotFromClipboard.Image = CType(resources.GetObject("SaveSnapshotFromClipboard.Image"), System.Drawing.Image)
        Me.SaveSnapshotFromClipboard.Name = "SaveSnapshotFromClipboard"
        Me.SaveSnapshotFromClipboard.Size = New System.Drawing.Size(245, 22)
        Me.SaveSnapshotFromClipboard.Text = "Save Satellite Image from Clipboard"
        '
        'ClearSnapshotToolStripMenuItem
        '
        Me.ClearSnapshotToolStripMenuItem.Image = CType(resources.GetObject("ClearSnapshotToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClearSnapshotToolStripMenuItem.Name = "ClearSnapshotToolStripMenuItem"
        Me.ClearSnapshotToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ClearSnapshotToolStripMenuItem.Text = "Clear Satellite Image"
        '
        'mnuSatelliteImageSavedDate
        '
        Me.mnuSatelliteImageSavedDate.Enabled = False
        Me.mnuSatelliteImageSavedDate.Name = "mnuSatelliteImageSavedDate"
        Me.mnuSatelliteImageSavedDate.Size = New System.Drawing.Size(245, 22)
        Me.mnuSatelliteImageSavedDate.Text = "Satellite Image Saved:"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.mnuActivateComputerLicences, Me.ToolStripMenuItem1, Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(40, 20)
        Me.mnuHelp.Text = "Help"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuActivateComputerLicences
        '
        Me.mnuActivateComputerLicences.Image = CType(resources.GetObject("mnuActivateComputerLicences.Image"), System.Drawing.Image)
        Me.mnuActivateComputerLicences.Name = "mnuActivateComputerLicences"
        Me.mnuActivateComputerLicences.Size = New System.Drawing.Size(207, 22)
        Me.mnuActivateComputerLicences.Text = "Activate Computer Licences"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(204, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Image = CType(resources.GetObject("mnuAbout.Image"), System.Drawing.Image)
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(207, 22)
        Me.mnuAbout.Text = "About"
        '
        'tbrMain
        '
        Me.tbrMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNew, Me.btnSave, Me.btnOpen, Me.ToolStripSeparator1, Me.btnPrint})
        Me.tbrMain.Location = New System.Drawing.Point(0, 24)
        Me.tbrMain.Name = "tbrMain"
        Me.tbrMain.Size = New System.Drawing.Size(979, 25)
        Me.tbrMain.TabIndex = 8
        Me.tbrMain.Text = "ToolStrip1"
        '
        'btnNew
        '
        Me.btnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNew.Image = CType(resources.GetObject("btnNew.Image"), System.Drawing.Image)
        Me.btnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(23, 22)
        Me.btnNew.ToolTipText = "Create a new airstrip"
        '
        'btnSave
        '
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(23, 22)
        Me.btnSave.ToolTipText = "Save the current airstrip"
        '
        'btnOpen
        '
        Me.btnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), System.Drawing.Image)
        Me.btnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(23, 22)
        Me.btnOpen.ToolTipText = "Find an existing airstrip"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnPrint
        '
        Me.btnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(23, 22)
        Me.btnPrint.ToolTipText = "Print the current airstrip"
        '
        'tmrRefresh
        '
        '
        'tabSatelliteImage
        '
        Me.tabSatelliteImage.BackColor = System.Drawing.SystemColors.Control
        Me.tabSatelliteImage.Controls.Add(Me.picSatelliteImage)
        Me.tabSatelliteImage.Location = New System.Drawing.Point(4, 4)
        Me.tabSatelliteImage.Name = "tabSatelliteImage"
        Me.tabSatelliteImage.Size = New System.Drawing.Size(969, 648)
        Me.tabSatelliteImage.TabIndex = 5
        Me.tabSatelliteImage.Text = "Satellite Image"
        Me.tabSatelliteImage.UseVisualStyleBackColor = True
        '
        'picSatelliteImage
        '
        Me.picSatelliteImage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picSatelliteImage.BackColor = System.Drawing.Color.White
        Me.picSatelliteImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSatelliteImage.Location = New System.Drawing.Point(0, 0)
        Me.picSatelliteImage.Name = "picSatelliteImage"
        Me.picSatelliteImage.Size = New System.Drawing.Size(969, 617)
        Me.picSatelliteImage.TabIndex = 0
        Me.picSatelliteImage.TabStop = False
        '
        'tabContacts
        '
        Me.tabContacts.Controls.Add(Me.lblContactName)
        Me.tabContacts.Controls.Add(Me.txtContactName)
        Me.tabContacts.Controls.Add(Me.txtOwnerName)
        Me.tabContacts.Controls.Add(Me.txtContactPhone)
        Me.tabContacts.Controls.Add(Me.txtOwnerPhone)
        Me.tabContacts.Controls.Add(Me.txtContactMobile)
        Me.tabContacts.Controls.Add(Me.txtOwnerMobile)
        Me.tabContacts.Controls.Add(Me.txtContactFax)
        Me.tabContacts.Controls.Add(Me.txtOwnerFax)
        Me.tabContacts.Controls.Add(Me.lblOwner)
        Me.tabContacts.Controls.Add(Me.lblContactPhone)
        Me.tabContacts.Controls.Add(Me.lblOwnerPhone)
        Me.tabContacts.Controls.Add(Me.lblContactMobile)
        Me.tabContacts.Controls.Add(Me.lblOwnerFax)
        Me.tabContacts.Controls.Add(Me.lblOwnerMobile)
        Me.tabContacts.Controls.Add(Me.lblContactFax)
        Me.tabContacts.Location = New System.Drawing.Point(4, 4)
        Me.tabContacts.Name = "tabContacts"
        Me.tabContacts.Padding = New System.Windows.Forms.Padding(3)
        Me.tabContacts.Size = New System.Drawing.Size(969, 648)
        Me.tabContacts.TabIndex = 4
        Me.tabContacts.Text = "Contacts"
        Me.tabContacts.UseVisualStyleBackColor = True
        '
        'lblContactName
        '
        Me.lblContactName.AutoSize = True
        Me.lblContactName.Location = New System.Drawing.Point(9, 18)
        Me.lblContactName.Name = "lblContactName"
        Me.lblContactName.Size = New System.Drawing.Size(75, 13)
        Me.lblContactName.TabIndex = 0
        Me.lblContactName.Text = "Contact Name"
        '
        'txtContactName
        '
        Me.txtContactName.Location = New System.Drawing.Point(113, 15)
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.Size = New System.Drawing.Size(171, 21)
        Me.txtContactName.TabIndex = 1
        '
        'txtOwnerName
        '
        Me.txtOwnerName.Location = New System.Drawing.Point(113, 137)
        Me.txtOwnerName.Name = "txtOwnerName"
        Me.txtOwnerName.Size = New System.Drawing.Size(171, 21)
        Me.txtOwnerName.TabIndex = 9
        '
        'txtContactPhone
        '
        Me.txtContactPhone.Location = New System.Drawing.Point(113, 42)
        Me.txtContactPhone.Name = "txtContactPhone"
        Me.txtContactPhone.Size = New System.Drawing.Size(171, 21)
        Me.txtContactPhone.TabIndex = 3
        '
        'txtOwnerPhone
        '
        Me.txtOwnerPhone.Location = New System.Drawing.Point(113, 164)
        Me.txtOwnerPhone.Name = "txtOwnerPhone"
        Me.txtOwnerPhone.Size = New System.Drawing.Size(171, 21)
        Me.txtOwnerPhone.TabIndex = 11
        '
        'txtContactMobile
        '
        Me.txtContactMobile.Location = New System.Drawing.Point(113, 69)
        Me.txtContactMobile.Name = "txtContactMobile"
        Me.txtContactMobile.Size = New System.Drawing.Size(171, 21)
        Me.txtContactMobile.TabIndex = 5
        '
        'txtOwnerMobile
        '
        Me.txtOwnerMobile.Location = New System.Drawing.Point(113, 191)
        Me.txtOwnerMobile.Name = "txtOwnerMobile"
        Me.txtOwnerMobile.Size = New System.Drawing.Size(171, 21)
        Me.txtOwnerMobile.TabIndex = 13
        '
        'txtContactFax
        '
        Me.txtContactFax.Location = New System.Drawing.Point(113, 96)
        Me.txtContactFax.Name = "txtContactFax"
        Me.txtContactFax.Size = New System.Drawing.Size(171, 21)
        Me.txtContactFax.TabIndex = 7
        '
        'txtOwnerFax
        '
        Me.txtOwnerFax.Location = New System.Drawing.Point(113, 218)
        Me.txtOwnerFax.Name = "txtOwnerFax"
        Me.txtOwnerFax.Size = New System.Drawing.Size(171, 21)
        Me.txtOwnerFax.TabIndex = 15
        '
        'lblOwner
        '
        Me.lblOwner.AutoSize = True
        Me.lblOwner.Location = New System.Drawing.Point(9, 140)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(69, 13)
        Me.lblOwner.TabIndex = 8
        Me.lblOwner.Text = "Owner Name"
        '
        'lblContactPhone
        '
        Me.lblContactPhone.AutoSize = True
        Me.lblContactPhone.Location = New System.Drawing.Point(9, 45)
        Me.lblContactPhone.Name = "lblContactPhone"
        Me.lblContactPhone.Size = New System.Drawing.Size(78, 13)
        Me.lblContactPhone.TabIndex = 2
        Me.lblContactPhone.Text = "Contact Phone"
        '
        'lblOwnerPhone
        '
        Me.lblOwnerPhone.AutoSize = True
        Me.lblOwnerPhone.Location = New System.Drawing.Point(9, 167)
        Me.lblOwnerPhone.Name = "lblOwnerPhone"
        Me.lblOwnerPhone.Size = New System.Drawing.Size(72, 13)
        Me.lblOwnerPhone.TabIndex = 10
        Me.lblOwnerPhone.Text = "Owner Phone"
        '
        'lblContactMobile
        '
        Me.lblContactMobile.AutoSize = True
        Me.lblContactMobile.Location = New System.Drawing.Point(9, 72)
        Me.lblContactMobile.Name = "lblContactMobile"
        Me.lblContactMobile.Size = New System.Drawing.Size(78, 13)
        Me.lblContactMobile.TabIndex = 4
        Me.lblContactMobile.Text = "Contact Mobile"
        '
        'lblOwnerFax
        '
        Me.lblOwnerFax.AutoSize = True
        Me.lblOwnerFax.Location = New System.Drawing.Point(9, 221)
        Me.lblOwnerFax.Name = "lblOwnerFax"
        Me.lblOwnerFax.Size = New System.Drawing.Size(60, 13)
        Me.lblOwnerFax.TabIndex = 14
        Me.lblOwnerFax.Text = "Owner Fax"
        '
        'lblOwnerMobile
        '
        Me.lblOwnerMobile.AutoSize = True
        Me.lblOwnerMobile.Location = New System.Drawing.Point(9, 194)
        Me.lblOwnerMobile.Name = "lblOwnerMobile"
        Me.lblOwnerMobile.Size = New System.Drawing.Size(72, 13)
        Me.lblOwnerMobile.TabIndex = 12
        Me.lblOwnerMobile.Text = "Owner Mobile"
        '
        'lblContactFax
        '
        Me.lblContactFax.AutoSize = True
        Me.lblContactFax.Location = New System.Drawing.Point(9, 99)
        Me.lblContactFax.Name = "lblContactFax"
        Me.lblContactFax.Size = New System.Drawing.Size(66, 13)
        Me.lblContactFax.TabIndex = 6
        Me.lblContactFax.Text = "Contact Fax"
        '
        'tabAirstripDetails
        '
        Me.tabAirstripDetails.Controls.Add(Me.TableLayoutPanel1)
        Me.tabAirstripDetails.Controls.Add(Me.txtDebugZoom)
        Me.tabAirstripDetails.Controls.Add(Me.txtReferenceLowestSafeAltitude)
        Me.tabAirstripDetails.Controls.Add(Me.txtReferenceDistance)
        Me.tabAirstripDetails.Controls.Add(Me.txtReferenceTrack)
        Me.tabAirstripDetails.Controls.Add(Me.txtLatitude)
        Me.tabAirstripDetails.Controls.Add(Me.txtLongitude)
        Me.tabAirstripDetails.Controls.Add(Me.txtWACName)
        Me.tabAirstripDetails.Controls.Add(Me.txtName)
        Me.tabAirstripDetails.Controls.Add(Me.txtElevation)
        Me.tabAirstripDetails.Controls.Add(Me.txtLastInspectionBy)
        Me.tabAirstripDetails.Controls.Add(Me.txtWACNumber)
        Me.tabAirstripDetails.Controls.Add(Me.txtAbbreviation)
        Me.tabAirstripDetails.Controls.Add(Me.txtWindsock)
        Me.tabAirstripDetails.Controls.Add(Me.txtMarkers)
        Me.tabAirstripDetails.Controls.Add(Me.txtLighting)
        Me.tabAirstripDetails.Controls.Add(Me.txtFuel)
        Me.tabAirstripDetails.Controls.Add(Me.btnDebugZoom)
        Me.tabAirstripDetails.Controls.Add(Me.lblReference)
        Me.tabAirstripDetails.Controls.Add(Me.lblReference0Track)
        Me.tabAirstripDetails.Controls.Add(Me.lblReference0LowestSafeAltitude)
        Me.tabAirstripDetails.Controls.Add(Me.lblReference0Distance)
        Me.tabAirstripDetails.Controls.Add(Me.tbrAirstripEditor)
        Me.tabAirstripDetails.Controls.Add(Me.wsAirstrip)
        Me.tabAirstripDetails.Controls.Add(Me.dtpLastInspectionDate)
        Me.tabAirstripDetails.Controls.Add(Me.grpStrip2)
        Me.tabAirstripDetails.Controls.Add(Me.chkFuel)
        Me.tabAirstripDetails.Controls.Add(Me.chkLighting)
        Me.tabAirstripDetails.Controls.Add(Me.chkMarkers)
        Me.tabAirstripDetails.Controls.Add(Me.chkWindsock)
        Me.tabAirstripDetails.Controls.Add(Me.grpStrip1)
        Me.tabAirstripDetails.Controls.Add(Me.lblElevationFeet)
        Me.tabAirstripDetails.Controls.Add(Me.cmbState)
        Me.tabAirstripDetails.Controls.Add(Me.cmbCategory)
        Me.tabAirstripDetails.Controls.Add(Me.lblLongitudeLatitude)
        Me.tabAirstripDetails.Controls.Add(Me.lblLastInspectionDate)
        Me.tabAirstripDetails.Controls.Add(Me.lblCategory)
        Me.tabAirstripDetails.Controls.Add(Me.lblElevation)
        Me.tabAirstripDetails.Controls.Add(Me.lblInspectedBy)
        Me.tabAirstripDetails.Controls.Add(Me.lblState)
        Me.tabAirstripDetails.Controls.Add(Me.lblMACChart)
        Me.tabAirstripDetails.Controls.Add(Me.lblName)
        Me.tabAirstripDetails.Location = New System.Drawing.Point(4, 4)
        Me.tabAirstripDetails.Name = "tabAirstripDetails"
        Me.tabAirstripDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAirstripDetails.Size = New System.Drawing.Size(969, 648)
        Me.tabAirstripDetails.TabIndex = 0
        Me.tabAirstripDetails.Text = "Airstrip"
        Me.tabAirstripDetails.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.79351!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.20649!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtComments, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSpecialProcedures, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblComments, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSpecialProcedures, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 536)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(339, 100)
        Me.TableLayoutPanel1.TabIndex = 47
        '
        'txtComments
        '
        Me.txtComments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComments.Location = New System.Drawing.Point(104, 53)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(232, 44)
        Me.txtComments.TabIndex = 48
        '
        'txtSpecialProcedures
        '
        Me.txtSpecialProcedures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSpecialProcedures.Location = New System.Drawing.Point(104, 3)
        Me.txtSpecialProcedures.Multiline = True
        Me.txtSpecialProcedures.Name = "txtSpecialProcedures"
        Me.txtSpecialProcedures.Size = New System.Drawing.Size(232, 44)
        Me.txtSpecialProcedures.TabIndex = 49
        '
        'lblComments
        '
        Me.lblComments.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblComments.Location = New System.Drawing.Point(3, 50)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(95, 13)
        Me.lblComments.TabIndex = 45
        Me.lblComments.Text = "Comments"
        '
        'lblSpecialProcedures
        '
        Me.lblSpecialProcedures.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSpecialProcedures.Location = New System.Drawing.Point(3, 0)
        Me.lblSpecialProcedures.Name = "lblSpecialProcedures"
        Me.lblSpecialProcedures.Size = New System.Drawing.Size(95, 13)
        Me.lblSpecialProcedures.TabIndex = 45
        Me.lblSpecialProcedures.Text = "Special Procedures"
        '
        'txtDebugZoom
        '
        Me.txtDebugZoom.Location = New System.Drawing.Point(500, 524)
        Me.txtDebugZoom.Name = "txtDebugZoom"
        Me.txtDebugZoom.Size = New System.Drawing.Size(52, 21)
        Me.txtDebugZoom.TabIndex = 43
        Me.txtDebugZoom.Text = "1.0"
        Me.txtDebugZoom.Visible = False
        '
        'txtReferenceLowestSafeAltitude
        '
        Me.txtReferenceLowestSafeAltitude.Location = New System.Drawing.Point(284, 510)
        Me.txtReferenceLowestSafeAltitude.MaxLength = 4
        Me.txtReferenceLowestSafeAltitude.Name = "txtReferenceLowestSafeAltitude"
        Me.txtReferenceLowestSafeAltitude.Size = New System.Drawing.Size(57, 21)
        Me.txtReferenceLowestSafeAltitude.TabIndex = 41
        Me.txtReferenceLowestSafeAltitude.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReferenceDistance
        '
        Me.txtReferenceDistance.Location = New System.Drawing.Point(229, 510)
        Me.txtReferenceDistance.MaxLength = 4
        Me.txtReferenceDistance.Name = "txtReferenceDistance"
        Me.txtReferenceDistance.Size = New System.Drawing.Size(51, 21)
        Me.txtReferenceDistance.TabIndex = 40
        Me.txtReferenceDistance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReferenceTrack
        '
        Me.txtReferenceTrack.Location = New System.Drawing.Point(110, 510)
        Me.txtReferenceTrack.Name = "txtReferenceTrack"
        Me.txtReferenceTrack.Size = New System.Drawing.Size(114, 21)
        Me.txtReferenceTrack.TabIndex = 39
        '
        'txtLatitude
        '
        Me.txtLatitude.Location = New System.Drawing.Point(110, 121)
        Me.txtLatitude.Name = "txtLatitude"
        Me.txtLatitude.Size = New System.Drawing.Size(112, 21)
        Me.txtLatitude.TabIndex = 15
        Me.txtLatitude.Type = CoordinateTextbox.Types.Latitude
        '
        'txtLongitude
        '
        Me.txtLongitude.Location = New System.Drawing.Point(232, 121)
        Me.txtLongitude.Name = "txtLongitude"
        Me.txtLongitude.Size = New System.Drawing.Size(110, 21)
        Me.txtLongitude.TabIndex = 16
        Me.txtLongitude.Type = CoordinateTextbox.Types.Longitude
        '
        'txtWACName
        '
        Me.txtWACName.Location = New System.Drawing.Point(111, 39)
        Me.txtWACName.Name = "txtWACName"
        Me.txtWACName.Size = New System.Drawing.Size(167, 21)
        Me.txtWACName.TabIndex = 4
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(111, 13)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(167, 21)
        Me.txtName.TabIndex = 1
        '
        'txtElevation
        '
        Me.txtElevation.Location = New System.Drawing.Point(110, 359)
        Me.txtElevation.MaxLength = 4
        Me.txtElevation.Name = "txtElevation"
        Me.txtElevation.Size = New System.Drawing.Size(61, 21)
        Me.txtElevation.TabIndex = 23
        Me.txtElevation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLastInspectionBy
        '
        Me.txtLastInspectionBy.AcceptsReturn = True
        Me.txtLastInspectionBy.Location = New System.Drawing.Point(248, 95)
        Me.txtLastInspectionBy.Name = "txtLastInspectionBy"
        Me.txtLastInspectionBy.Size = New System.Drawing.Size(94, 21)
        Me.txtLastInspectionBy.TabIndex = 13
        '
        'txtWACNumber
        '
        Me.txtWACNumber.Location = New System.Drawing.Point(284, 39)
        Me.txtWACNumber.Name = "txtWACNumber"
        Me.txtWACNumber.Size = New System.Drawing.Size(58, 21)
        Me.txtWACNumber.TabIndex = 5
        '
        'txtAbbreviation
        '
        Me.txtAbbreviation.Location = New System.Drawing.Point(284, 13)
        Me.txtAbbreviation.Name = "txtAbbreviation"
        Me.txtAbbreviation.Size = New System.Drawing.Size(58, 21)
        Me.txtAbbreviation.TabIndex = 2
        '
        'txtWindsock
        '
        Me.txtWindsock.Location = New System.Drawing.Point(110, 386)
        Me.txtWindsock.Name = "txtWindsock"
        Me.txtWindsock.Size = New System.Drawing.Size(232, 21)
        Me.txtWindsock.TabIndex = 26
        '
        'txtMarkers
        '
        Me.txtMarkers.Location = New System.Drawing.Point(110, 413)
        Me.txtMarkers.Name = "txtMarkers"
        Me.txtMarkers.Size = New System.Drawing.Size(233, 21)
        Me.txtMarkers.TabIndex = 28
        '
        'txtLighting
        '
        Me.txtLighting.Location = New System.Drawing.Point(110, 440)
        Me.txtLighting.Name = "txtLighting"
        Me.txtLighting.Size = New System.Drawing.Size(233, 21)
        Me.txtLighting.TabIndex = 30
        '
        'txtFuel
        '
        Me.txtFuel.Location = New System.Drawing.Point(110, 466)
        Me.txtFuel.Name = "txtFuel"
        Me.txtFuel.Size = New System.Drawing.Size(232, 21)
        Me.txtFuel.TabIndex = 32
        '
        'btnDebugZoom
        '
        Me.btnDebugZoom.Location = New System.Drawing.Point(400, 519)
        Me.btnDebugZoom.Name = "btnDebugZoom"
        Me.btnDebugZoom.Size = New System.Drawing.Size(95, 26)
        Me.btnDebugZoom.TabIndex = 42
        Me.btnDebugZoom.Text = "Set Zoom Level"
        Me.btnDebugZoom.UseVisualStyleBackColor = True
        Me.btnDebugZoom.Visible = False
        '
        'lblReference
        '
        Me.lblReference.AutoSize = True
        Me.lblReference.Location = New System.Drawing.Point(8, 513)
        Me.lblReference.Name = "lblReference"
        Me.lblReference.Size = New System.Drawing.Size(57, 13)
        Me.lblReference.TabIndex = 38
        Me.lblReference.Text = "Reference"
        '
        'lblReference0Track
        '
        Me.lblReference0Track.Location = New System.Drawing.Point(107, 494)
        Me.lblReference0Track.Name = "lblReference0Track"
        Me.lblReference0Track.Size = New System.Drawing.Size(33, 13)
        Me.lblReference0Track.TabIndex = 35
        Me.lblReference0Track.Text = "Track"
        '
        'lblReference0LowestSafeAltitude
        '
        Me.lblReference0LowestSafeAltitude.Location = New System.Drawing.Point(281, 494)
        Me.lblReference0LowestSafeAltitude.Name = "lblReference0LowestSafeAltitude"
        Me.lblReference0LowestSafeAltitude.Size = New System.Drawing.Size(55, 13)
        Me.lblReference0LowestSafeAltitude.TabIndex = 37
        Me.lblReference0LowestSafeAltitude.Text = "LSALT (ft)"
        '
        'lblReference0Distance
        '
        Me.lblReference0Distance.Location = New System.Drawing.Point(225, 494)
        Me.lblReference0Distance.Name = "lblReference0Distance"
        Me.lblReference0Distance.Size = New System.Drawing.Size(63, 13)
        Me.lblReference0Distance.TabIndex = 36
        Me.lblReference0Distance.Text = "Dist. (nm)"
        '
        'tbrAirstripEditor
        '
        Me.tbrAirstripEditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbrAirstripEditor.Location = New System.Drawing.Point(385, 588)
        Me.tbrAirstripEditor.Name = "tbrAirstripEditor"
        Me.tbrAirstripEditor.Size = New System.Drawing.Size(573, 48)
        Me.tbrAirstripEditor.TabIndex = 0
        '
        'wsAirstrip
        '
        Me.wsAirstrip.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wsAirstrip.BackColor = System.Drawing.SystemColors.Window
        Me.wsAirstrip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.wsAirstrip.Cursor = System.Windows.Forms.Cursors.Default
        Me.wsAirstrip.Location = New System.Drawing.Point(385, 3)
        Me.wsAirstrip.Name = "wsAirstrip"
        Me.wsAirstrip.Size = New System.Drawing.Size(573, 579)
        Me.wsAirstrip.TabIndex = 34
        Me.wsAirstrip.Toolbar = Nothing
        Me.wsAirstrip.ZoomLevel = 1.0!
        '
        'dtpLastInspectionDate
        '
        Me.dtpLastInspectionDate.CustomFormat = "d/MM/yyyy"
        Me.dtpLastInspectionDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpLastInspectionDate.Location = New System.Drawing.Point(111, 94)
        Me.dtpLastInspectionDate.Name = "dtpLastInspectionDate"
        Me.dtpLastInspectionDate.Size = New System.Drawing.Size(110, 21)
        Me.dtpLastInspectionDate.TabIndex = 11
        Me.dtpLastInspectionDate.Value = New Date(2007, 4, 18, 21, 32, 33, 640)
        '
        'grpStrip2
        '
        Me.grpStrip2.Controls.Add(Me.txtRunway1Direction)
        Me.grpStrip2.Controls.Add(Me.lblRunway2Slope)
        Me.grpStrip2.Controls.Add(Me.txtRunway1Slope)
        Me.grpStrip2.Controls.Add(Me.txtRunway1StripWidth)
        Me.grpStrip2.Controls.Add(Me.lblRunway2StripWidth)
        Me.grpStrip2.Controls.Add(Me.txtRunway1Width)
        Me.grpStrip2.Controls.Add(Me.lblRunway2LengthMeters)
        Me.grpStrip2.Controls.Add(Me.lblRunway2Width)
        Me.grpStrip2.Controls.Add(Me.lblRunway2StripWidthMeters)
        Me.grpStrip2.Controls.Add(Me.lblRunway2WidthMeters)
        Me.grpStrip2.Controls.Add(Me.lblRunway2Length)
        Me.grpStrip2.Controls.Add(Me.txtRunway1Length)
        Me.grpStrip2.Controls.Add(Me.lblRunway2Direction)
        Me.grpStrip2.Controls.Add(Me.cmbRunway1Surfaces)
        Me.grpStrip2.Controls.Add(Me.lblSurface)
        Me.grpStrip2.Location = New System.Drawing.Point(10, 248)
        Me.grpStrip2.Name = "grpStrip2"
        Me.grpStrip2.Size = New System.Drawing.Size(359, 105)
        Me.grpStrip2.TabIndex = 18
        Me.grpStrip2.TabStop = False
        Me.grpStrip2.Text = "Strip &2"
        '
        'txtRunway1Direction
        '
        Me.txtRunway1Direction.Location = New System.Drawing.Point(100, 18)
        Me.txtRunway1Direction.Name = "txtRunway1Direction"
        Me.txtRunway1Direction.Size = New System.Drawing.Size(61, 21)
        Me.txtRunway1Direction.TabIndex = 1
        '
        'lblRunway2Slope
        '
        Me.lblRunway2Slope.AutoSize = True
        Me.lblRunway2Slope.Location = New System.Drawing.Point(217, 75)
        Me.lblRunway2Slope.Name = "lblRunway2Slope"
        Me.lblRunway2Slope.Size = New System.Drawing.Size(33, 13)
        Me.lblRunway2Slope.TabIndex = 13
        Me.lblRunway2Slope.Text = "Slope"
        '
        'txtRunway1Slope
        '
        Me.txtRunway1Slope.Location = New System.Drawing.Point(256, 72)
        Me.txtRunway1Slope.Name = "txtRunway1Slope"
        Me.txtRunway1Slope.Size = New System.Drawing.Size(76, 21)
        Me.txtRunway1Slope.TabIndex = 14
        '
        'txtRunway1StripWidth
        '
        Me.txtRunway1StripWidth.Location = New System.Drawing.Point(274, 45)
        Me.txtRunway1StripWidth.MaxLength = 4
        Me.txtRunway1StripWidth.Name = "txtRunway1StripWidth"
        Me.txtRunway1StripWidth.Size = New System.Drawing.Size(58, 21)
        Me.txtRunway1StripWidth.TabIndex = 9
        Me.txtRunway1StripWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRunway2StripWidth
        '
        Me.lblRunway2StripWidth.AutoSize = True
        Me.lblRunway2StripWidth.Location = New System.Drawing.Point(208, 48)
        Me.lblRunway2StripWidth.Name = "lblRunway2StripWidth"
        Me.lblRunway2StripWidth.Size = New System.Drawing.Size(60, 13)
        Me.lblRunway2StripWidth.TabIndex = 8
        Me.lblRunway2StripWidth.Text = "Strip Width"
        Me.lblRunway2StripWidth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtRunway1Width
        '
        Me.txtRunway1Width.Location = New System.Drawing.Point(100, 45)
        Me.txtRunway1Width.MaxLength = 4
        Me.txtRunway1Width.Name = "txtRunway1Width"
        Me.txtRunway1Width.Size = New System.Drawing.Size(61, 21)
        Me.txtRunway1Width.TabIndex = 6
        Me.txtRunway1Width.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRunway2LengthMeters
        '
        Me.lblRunway2LengthMeters.AutoSize = True
        Me.lblRunway2LengthMeters.Location = New System.Drawing.Point(333, 21)
        Me.lblRunway2LengthMeters.Name = "lblRunway2LengthMeters"
        Me.lblRunway2LengthMeters.Size = New System.Drawing.Size(15, 13)
        Me.lblRunway2LengthMeters.TabIndex = 4
        Me.lblRunway2LengthMeters.Text = "m"
        '
        'lblRunway2Width
        '
        Me.lblRunway2Width.AutoSize = True
        Me.lblRunway2Width.Location = New System.Drawing.Point(12, 48)
        Me.lblRunway2Width.Name = "lblRunway2Width"
        Me.lblRunway2Width.Size = New System.Drawing.Size(35, 13)
        Me.lblRunway2Width.TabIndex = 5
        Me.lblRunway2Width.Text = "Width"
        '
        'lblRunway2StripWidthMeters
        '
        Me.lblRunway2StripWidthMeters.AutoSize = True
        Me.lblRunway2StripWidthMeters.Location = New System.Drawing.Point(333, 52)
        Me.lblRunway2StripWidthMeters.Name = "lblRunway2StripWidthMeters"
        Me.lblRunway2StripWidthMeters.Size = New System.Drawing.Size(15, 13)
        Me.lblRunway2StripWidthMeters.TabIndex = 10
        Me.lblRunway2StripWidthMeters.Text = "m"
        '
        'lblRunway2WidthMeters
        '
        Me.lblRunway2WidthMeters.AutoSize = True
        Me.lblRunway2WidthMeters.Location = New System.Drawing.Point(165, 48)
        Me.lblRunway2WidthMeters.Name = "lblRunway2WidthMeters"
        Me.lblRunway2WidthMeters.Size = New System.Drawing.Size(15, 13)
        Me.lblRunway2WidthMeters.TabIndex = 7
        Me.lblRunway2WidthMeters.Text = "m"
        '
        'lblRunway2Length
        '
        Me.lblRunway2Length.AutoSize = True
        Me.lblRunway2Length.Location = New System.Drawing.Point(228, 21)
        Me.lblRunway2Length.Name = "lblRunway2Length"
        Me.lblRunway2Length.Size = New System.Drawing.Size(40, 13)
        Me.lblRunway2Length.TabIndex = 2
        Me.lblRunway2Length.Text = "Length"
        Me.lblRunway2Length.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtRunway1Length
        '
        Me.txtRunway1Length.Location = New System.Drawing.Point(274, 18)
        Me.txtRunway1Length.MaxLength = 4
        Me.txtRunway1Length.Name = "txtRunway1Length"
        Me.txtRunway1Length.Size = New System.Drawing.Size(58, 21)
        Me.txtRunway1Length.TabIndex = 3
        Me.txtRunway1Length.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRunway2Direction
        '
        Me.lblRunway2Direction.AutoSize = True
        Me.lblRunway2Direction.Location = New System.Drawing.Point(12, 21)
        Me.lblRunway2Direction.Name = "lblRunway2Direction"
        Me.lblRunway2Direction.Size = New System.Drawing.Size(49, 13)
        Me.lblRunway2Direction.TabIndex = 0
        Me.lblRunway2Direction.Text = "Direction"
        '
        'cmbRunway1Surfaces
        '
        Me.cmbRunway1Surfaces.FormattingEnabled = True
        Me.cmbRunway1Surfaces.Location = New System.Drawing.Point(100, 72)
        Me.cmbRunway1Surfaces.Name = "cmbRunway1Surfaces"
        Me.cmbRunway1Surfaces.Size = New System.Drawing.Size(111, 21)
        Me.cmbRunway1Surfaces.TabIndex = 12
        '
        'lblSurface
        '
        Me.lblSurface.AutoSize = True
        Me.lblSurface.Location = New System.Drawing.Point(12, 75)
        Me.lblSurface.Name = "lblSurface"
        Me.lblSurface.Size = New System.Drawing.Size(44, 13)
        Me.lblSurface.TabIndex = 11
        Me.lblSurface.Text = "Surface"
        '
        'chkFuel
        '
        Me.chkFuel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFuel.Location = New System.Drawing.Point(6, 467)
        Me.chkFuel.Name = "chkFuel"
        Me.chkFuel.Size = New System.Drawing.Size(93, 19)
        Me.chkFuel.TabIndex = 31
        Me.chkFuel.Text = "Fuel"
        Me.chkFuel.UseVisualStyleBackColor = True
        '
        'chkLighting
        '
        Me.chkLighting.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLighting.Location = New System.Drawing.Point(6, 441)
        Me.chkLighting.Name = "chkLighting"
        Me.chkLighting.Size = New System.Drawing.Size(93, 19)
        Me.chkLighting.TabIndex = 29
        Me.chkLighting.Text = "Lighting"
        Me.chkLighting.UseVisualStyleBackColor = True
        '
        'chkMarkers
        '
        Me.chkMarkers.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMarkers.Location = New System.Drawing.Point(6, 414)
        Me.chkMarkers.Name = "chkMarkers"
        Me.chkMarkers.Size = New System.Drawing.Size(93, 19)
        Me.chkMarkers.TabIndex = 27
        Me.chkMarkers.Text = "Markers"
        Me.chkMarkers.UseVisualStyleBackColor = True
        '
        'chkWindsock
        '
        Me.chkWindsock.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkWindsock.Location = New System.Drawing.Point(6, 387)
        Me.chkWindsock.Name = "chkWindsock"
        Me.chkWindsock.Size = New System.Drawing.Size(92, 19)
        Me.chkWindsock.TabIndex = 25
        Me.chkWindsock.Text = "Windsock"
        Me.chkWindsock.UseVisualStyleBackColor = True
        '
        'grpStrip1
        '
        Me.grpStrip1.Controls.Add(Me.txtRunway0Direction)
        Me.grpStrip1.Controls.Add(Me.lblRunway1Slope)
        Me.grpStrip1.Controls.Add(Me.txtRunway0Slope)
        Me.grpStrip1.Controls.Add(Me.txtRunway0StripWidth)
        Me.grpStrip1.Controls.Add(Me.lblRunway1StripWidth)
        Me.grpStrip1.Controls.Add(Me.txtRunway0Width)
        Me.grpStrip1.Controls.Add(Me.lblRunway1LengthMeters)
        Me.grpStrip1.Controls.Add(Me.lblRunway1Width)
        Me.grpStrip1.Controls.Add(Me.lblRunway1StripWidthMeters)
        Me.grpStrip1.Controls.Add(Me.lblRunway1WidthMeters)
        Me.grpStrip1.Controls.Add(Me.lblRunway1Length)
        Me.grpStrip1.Controls.Add(Me.txtRunway0Length)
        Me.grpStrip1.Controls.Add(Me.cmbRunway0Surfaces)
        Me.grpStrip1.Controls.Add(Me.lblRunway1Direction)
        Me.grpStrip1.Controls.Add(Me.lblRunway1Surface)
        Me.grpStrip1.Location = New System.Drawing.Point(10, 148)
        Me.grpStrip1.Name = "grpStrip1"
        Me.grpStrip1.Size = New System.Drawing.Size(359, 99)
        Me.grpStrip1.TabIndex = 17
        Me.grpStrip1.TabStop = False
        Me.grpStrip1.Text = "Strip &1"
        '
        'txtRunway0Direction
        '
        Me.txtRunway0Direction.Location = New System.Drawing.Point(101, 16)
        Me.txtRunway0Direction.Name = "txtRunway0Direction"
        Me.txtRunway0Direction.Size = New System.Drawing.Size(60, 21)
        Me.txtRunway0Direction.TabIndex = 1
        '
        'lblRunway1Slope
        '
        Me.lblRunway1Slope.AutoSize = True
        Me.lblRunway1Slope.Location = New System.Drawing.Point(216, 72)
        Me.lblRunway1Slope.Name = "lblRunway1Slope"
        Me.lblRunway1Slope.Size = New System.Drawing.Size(33, 13)
        Me.lblRunway1Slope.TabIndex = 13
        Me.lblRunway1Slope.Text = "Slope"
        '
        'txtRunway0Slope
        '
        Me.txtRunway0Slope.Location = New System.Drawing.Point(256, 69)
        Me.txtRunway0Slope.Name = "txtRunway0Slope"
        Me.txtRunway0Slope.Size = New System.Drawing.Size(76, 21)
        Me.txtRunway0Slope.TabIndex = 14
        '
        'txtRunway0StripWidth
        '
        Me.txtRunway0StripWidth.Location = New System.Drawing.Point(274, 43)
        Me.txtRunway0StripWidth.MaxLength = 4
        Me.txtRunway0StripWidth.Name = "txtRunway0StripWidth"
        Me.txtRunway0StripWidth.Size = New System.Drawing.Size(58, 21)
        Me.txtRunway0StripWidth.TabIndex = 9
        Me.txtRunway0StripWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRunway1StripWidth
        '
        Me.lblRunway1StripWidth.AutoSize = True
        Me.lblRunway1StripWidth.Location = New System.Drawing.Point(208, 47)
        Me.lblRunway1StripWidth.Name = "lblRunway1StripWidth"
        Me.lblRunway1StripWidth.Size = New System.Drawing.Size(60, 13)
        Me.lblRunway1StripWidth.TabIndex = 8
        Me.lblRunway1StripWidth.Text = "Strip Width"
        Me.lblRunway1StripWidth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtRunway0Width
        '
        Me.txtRunway0Width.Location = New System.Drawing.Point(101, 42)
        Me.txtRunway0Width.MaxLength = 4
        Me.txtRunway0Width.Name = "txtRunway0Width"
        Me.txtRunway0Width.Size = New System.Drawing.Size(60, 21)
        Me.txtRunway0Width.TabIndex = 6
        Me.txtRunway0Width.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRunway1LengthMeters
        '
        Me.lblRunway1LengthMeters.AutoSize = True
        Me.lblRunway1LengthMeters.Location = New System.Drawing.Point(334, 19)
        Me.lblRunway1LengthMeters.Name = "lblRunway1LengthMeters"
        Me.lblRunway1LengthMeters.Size = New System.Drawing.Size(15, 13)
        Me.lblRunway1LengthMeters.TabIndex = 4
        Me.lblRunway1LengthMeters.Text = "m"
        '
        'lblRunway1Width
        '
        Me.lblRunway1Width.AutoSize = True
        Me.lblRunway1Width.Location = New System.Drawing.Point(12, 46)
        Me.lblRunway1Width.Name = "lblRunway1Width"
        Me.lblRunway1Width.Size = New System.Drawing.Size(35, 13)
        Me.lblRunway1Width.TabIndex = 5
        Me.lblRunway1Width.Text = "Width"
        '
        'lblRunway1StripWidthMeters
        '
        Me.lblRunway1StripWidthMeters.AutoSize = True
        Me.lblRunway1StripWidthMeters.Location = New System.Drawing.Point(334, 50)
        Me.lblRunway1StripWidthMeters.Name = "lblRunway1StripWidthMeters"
        Me.lblRunway1StripWidthMeters.Size = New System.Drawing.Size(15, 13)
        Me.lblRunway1StripWidthMeters.TabIndex = 10
        Me.lblRunway1StripWidthMeters.Text = "m"
        '
        'lblRunway1WidthMeters
        '
        Me.lblRunway1WidthMeters.AutoSize = True
        Me.lblRunway1WidthMeters.Location = New System.Drawing.Point(165, 47)
        Me.lblRunway1WidthMeters.Name = "lblRunway1WidthMeters"
        Me.lblRunway1WidthMeters.Size = New System.Drawing.Size(15, 13)
        Me.lblRunway1WidthMeters.TabIndex = 7
        Me.lblRunway1WidthMeters.Text = "m"
        '
        'lblRunway1Length
        '
        Me.lblRunway1Length.AutoSize = True
        Me.lblRunway1Length.Location = New System.Drawing.Point(228, 19)
        Me.lblRunway1Length.Name = "lblRunway1Length"
        Me.lblRunway1Length.Size = New System.Drawing.Size(40, 13)
        Me.lblRunway1Length.TabIndex = 2
        Me.lblRunway1Length.Text = "Length"
        Me.lblRunway1Length.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtRunway0Length
        '
        Me.txtRunway0Length.Location = New System.Drawing.Point(274, 16)
        Me.txtRunway0Length.MaxLength = 4
        Me.txtRunway0Length.Name = "txtRunway0Length"
        Me.txtRunway0Length.Size = New System.Drawing.Size(58, 21)
        Me.txtRunway0Length.TabIndex = 3
        Me.txtRunway0Length.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbRunway0Surfaces
        '
        Me.cmbRunway0Surfaces.FormattingEnabled = True
        Me.cmbRunway0Surfaces.Location = New System.Drawing.Point(100, 69)
        Me.cmbRunway0Surfaces.Name = "cmbRunway0Surfaces"
        Me.cmbRunway0Surfaces.Size = New System.Drawing.Size(110, 21)
        Me.cmbRunway0Surfaces.TabIndex = 12
        '
        'lblRunway1Direction
        '
        Me.lblRunway1Direction.AutoSize = True
        Me.lblRunway1Direction.Location = New System.Drawing.Point(12, 19)
        Me.lblRunway1Direction.Name = "lblRunway1Direction"
        Me.lblRunway1Direction.Size = New System.Drawing.Size(49, 13)
        Me.lblRunway1Direction.TabIndex = 0
        Me.lblRunway1Direction.Text = "Direction"
        '
        'lblRunway1Surface
        '
        Me.lblRunway1Surface.AutoSize = True
        Me.lblRunway1Surface.Location = New System.Drawing.Point(12, 72)
        Me.lblRunway1Surface.Name = "lblRunway1Surface"
        Me.lblRunway1Surface.Size = New System.Drawing.Size(44, 13)
        Me.lblRunway1Surface.TabIndex = 11
        Me.lblRunway1Surface.Text = "Surface"
        '
        'lblElevationFeet
        '
        Me.lblElevationFeet.AutoSize = True
        Me.lblElevationFeet.Location = New System.Drawing.Point(171, 362)
        Me.lblElevationFeet.Name = "lblElevationFeet"
        Me.lblElevationFeet.Size = New System.Drawing.Size(15, 13)
        Me.lblElevationFeet.TabIndex = 24
        Me.lblElevationFeet.Text = "ft"
        '
        'cmbState
        '
        Me.cmbState.FormattingEnabled = True
        Me.cmbState.Location = New System.Drawing.Point(284, 66)
        Me.cmbState.Name = "cmbState"
        Me.cmbState.Size = New System.Drawing.Size(59, 21)
        Me.cmbState.TabIndex = 9
        '
        'cmbCategory
        '
        Me.cmbCategory.FormattingEnabled = True
        Me.cmbCategory.Location = New System.Drawing.Point(111, 66)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(110, 21)
        Me.cmbCategory.TabIndex = 7
        '
        'lblLongitudeLatitude
        '
        Me.lblLongitudeLatitude.AutoSize = True
        Me.lblLongitudeLatitude.Location = New System.Drawing.Point(8, 124)
        Me.lblLongitudeLatitude.Name = "lblLongitudeLatitude"
        Me.lblLongitudeLatitude.Size = New System.Drawing.Size(83, 13)
        Me.lblLongitudeLatitude.TabIndex = 14
        Me.lblLongitudeLatitude.Text = "&Latitude / Long."
        '
        'lblLastInspectionDate
        '
        Me.lblLastInspectionDate.AutoSize = True
        Me.lblLastInspectionDate.Location = New System.Drawing.Point(8, 98)
        Me.lblLastInspectionDate.Name = "lblLastInspectionDate"
        Me.lblLastInspectionDate.Size = New System.Drawing.Size(80, 13)
        Me.lblLastInspectionDate.TabIndex = 10
        Me.lblLastInspectionDate.Text = "Last Inspection"
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.Location = New System.Drawing.Point(8, 69)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(52, 13)
        Me.lblCategory.TabIndex = 6
        Me.lblCategory.Text = "&Category"
        '
        'lblElevation
        '
        Me.lblElevation.AutoSize = True
        Me.lblElevation.Location = New System.Drawing.Point(7, 362)
        Me.lblElevation.Name = "lblElevation"
        Me.lblElevation.Size = New System.Drawing.Size(51, 13)
        Me.lblElevation.TabIndex = 22
        Me.lblElevation.Text = "Elevation"
        '
        'lblInspectedBy
        '
        Me.lblInspectedBy.AutoSize = True
        Me.lblInspectedBy.Location = New System.Drawing.Point(227, 98)
        Me.lblInspectedBy.Name = "lblInspectedBy"
        Me.lblInspectedBy.Size = New System.Drawing.Size(19, 13)
        Me.lblInspectedBy.TabIndex = 12
        Me.lblInspectedBy.Text = "By"
        Me.lblInspectedBy.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(245, 69)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(33, 13)
        Me.lblState.TabIndex = 8
        Me.lblState.Text = "State"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMACChart
        '
        Me.lblMACChart.AutoSize = True
        Me.lblMACChart.Location = New System.Drawing.Point(7, 42)
        Me.lblMACChart.Name = "lblMACChart"
        Me.lblMACChart.Size = New System.Drawing.Size(88, 13)
        Me.lblMACChart.TabIndex = 3
        Me.lblMACChart.Text = "WAC Name / No."
        Me.lblMACChart.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(8, 16)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(83, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "&Name / Abbrev."
        '
        'tabAirstrip
        '
        Me.tabAirstrip.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabAirstrip.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabAirstrip.Controls.Add(Me.tabAirstripDetails)
        Me.tabAirstrip.Controls.Add(Me.tabContacts)
        Me.tabAirstrip.Controls.Add(Me.tabSatelliteImage)
        Me.tabAirstrip.Location = New System.Drawing.Point(2, 52)
        Me.tabAirstrip.Name = "tabAirstrip"
        Me.tabAirstrip.SelectedIndex = 0
        Me.tabAirstrip.Size = New System.Drawing.Size(977, 674)
        Me.tabAirstrip.TabIndex = 1
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(979, 730)
        Me.Controls.Add(Me.tabAirstrip)
        Me.Controls.Add(Me.tbrMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "Airstrips"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tbrMain.ResumeLayout(False)
        Me.tbrMain.PerformLayout()
        Me.tabSatelliteImage.ResumeLayout(False)
        CType(Me.picSatelliteImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabContacts.ResumeLayout(False)
        Me.tabContacts.PerformLayout()
        Me.tabAirstripDetails.ResumeLayout(False)
        Me.tabAirstripDetails.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpStrip2.ResumeLayout(False)
        Me.grpStrip2.PerformLayout()
        Me.grpStrip1.ResumeLayout(False)
        Me.grpStrip1.PerformLayout()
        Me.tabAirstrip.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
