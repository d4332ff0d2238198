' Binds one airstrip record to the main editing form. Each field's change handler writes into the
' current airstrip held in pobjAirstrip, and AirstripLoad copies a record into the controls while
' the FormEdited listener is switched off. Runway direction, length and surface edits are carried
' onto runway images in the wsAirstrip workspace after a yes/no prompt, and rotating an image in
' the workspace writes the direction back to the runway and its box. The
' pbAirstripVisualObjectsAdd and pbAirstripVisualObjectsDelete flags are lowered around internal
' image adds and removals, so the workspace handlers leave VisualObjects alone for those. A timer
' polls the edited state to update the title, the satellite tab caption and the Save controls, and
' the New, Find, Print and close paths first go through AirstripSaveUI, where Cancel stops the
' action.
Imports ImageEditor.Images

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Members"
    ''' <summary>
    ''' Tracks whether the current airstrip has unsaved edits. Its Value drives the title asterisk
    ''' and the Save controls in tmrRefresh_Tick and gates the runway image prompt. Its listener is
    ''' switched off while AirstripLoad fills the controls, and the workspace image handlers call
    ''' Set directly.
    ''' </summary>
    Private WithEvents pobjFormEdited As FormEdited

#End Region

#Region "Form Loading"
    ''' <summary>
    ''' Everything here reads AirstripDatabaseWrapper.AirstripsDB (licensing, field length options,
    ''' lookup lists and predefined images), so that database must be available when this runs.
    ''' </summary>
    Private Sub Initialize()

        ' Only construction matters here: each TextBoxNumericInput is given its text box and two
        ' flags, and the local variable is cleared at once without being read. The elevation box
        ' is the only one built with True as the first flag.
        Dim objElevation As New TextBoxNumericInput(txtElevation, True, False)
        objElevation = Nothing
        Dim objRunway0Length As New TextBoxNumericInput(txtRunway0Length, False, False)
        objRunway0Length = Nothing
        Dim objRunway0Width As New TextBoxNumericInput(txtRunway0Width, False, False)
        objRunway0Width = Nothing
        Dim objRunway0StripWidth As New TextBoxNumericInput(txtRunway0StripWidth, False, False)
        objRunway0StripWidth = Nothing
        Dim objRunway1Length As New TextBoxNumericInput(txtRunway1Length, False, False)
        objRunway1Length = Nothing
        Dim objRunway1Width As New TextBoxNumericInput(txtRunway1Width, False, False)
        objRunway1Width = Nothing
        Dim objRunway1StripWidth As New TextBoxNumericInput(txtRunway1StripWidth, False, False)
        objRunway1StripWidth = Nothing
        Dim objReferenceDistance As New TextBoxNumericInput(txtReferenceDistance, False, False)
        objReferenceDistance = Nothing
        Dim objTextBoxLowestSafeAltitude As New TextBoxNumericInput(txtReferenceLowestSafeAltitude, False, False)
        objTextBoxLowestSafeAltitude = Nothing

        ' Import is disabled while the licence reports evaluation mode.
        mnuFileImport.Enabled = Not (CType(AirstripDatabaseWrapper.AirstripsDB.Licencing, AirstripsDB.LicencingBase).IsEvalutionMode)
        SelectTextOnFocus.AddChildrenOf(Me)
        TextBoxToUpper.Add(txtName)
        TextBoxToUpper.Add(txtAbbreviation)
        TextBoxToUpper.Add(txtWACNumber)
        ' Links the image workspace to the editor toolbar; the predefined images are added to that
        ' toolbar further down, and AirstripFind later sets its current tool.
        wsAirstrip.Toolbar = tbrAirstripEditor
        ' With CausesValidation on, clicking the main toolbar or menu makes the control being left
        ' validate first, which is standard WinForms behaviour.
        tbrMain.CausesValidation = True
        mnuMain.CausesValidation = True

        ' Created before any airstrip is shown, because AirstripDisplayNew, AirstripLoad and the
        ' workspace handlers all use it.
        pobjFormEdited = New FormEdited(Me)
        pobjFormRestore = Settings.Registry.FormRestore(Me, FormRestore.Type.Size)

        ' The picker shows dates in the current culture's short date pattern, for example
        ' dd/MM/yyyy or M/d/yyyy depending on the machine's locale.
        dtpLastInspectionDate.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern

        ' Input lengths come from the database options, so a box cannot take more text than the
        ' matching option allows; the contact and owner boxes share the same contact limits.
        txtName.MaxLength = Global.AirstripsDB.Options.AirstripNameMaxLength
        txtWACNumber.MaxLength = Global.AirstripsDB.Options.AirstripWorldAeronauticalChartNumberMaxLength
        txtWACName.MaxLength = Global.AirstripsDB.Options.AirstripWorldAeronauticalChartNameMaxLength
        cmbCategory.MaxLength = Global.AirstripsDB.Options.AirstripCategoryMaxLength
        txtAbbreviation.MaxLength = Global.AirstripsDB.Options.AirstripAbbreviationMaxLength
        txtRunway0Slope.MaxLength = Global.AirstripsDB.Options.AirstripRunwaySlopeMaxLength
        txtRunway1Slope.MaxLength = Global.AirstripsDB.Options.AirstripRunwaySlopeMaxLength
        cmbRunway0Surfaces.MaxLength = Global.AirstripsDB.Options.AirstripRunwaySurfaceMaxLength
        cmbRunway1Surfaces.MaxLength = Global.AirstripsDB.Options.AirstripRunwaySurfaceMaxLength
        txtWindsock.MaxLength = Global.AirstripsDB.Options.AirstripWindsockMaxLength
        txtMarkers.MaxLength = Global.AirstripsDB.Options.AirstripMarkersMaxLength
        txtLighting.MaxLength = Global.AirstripsDB.Options.AirstripLightingMaxLength
        txtFuel.MaxLength = Global.AirstripsDB.Options.AirstripFuelMaxLength
        txtLastInspectionBy.MaxLength = Global.AirstripsDB.Options.AirstripLastInspectionByMaxLength
        txtContactName.MaxLength = Global.AirstripsDB.Options.ContactNameMaxLength
        txtContactPhone.MaxLength = Global.AirstripsDB.Options.ContactPhoneNumberMaxLength
        txtContactMobile.MaxLength = Global.AirstripsDB.Options.ContactMobilePhoneNumberMaxLength
        txtContactFax.MaxLength = Global.AirstripsDB.Options.ContactFaxNumberMaxLength
        txtOwnerName.MaxLength = Global.AirstripsDB.Options.ContactNameMaxLength
        txtOwnerPhone.MaxLength = Global.AirstripsDB.Options.ContactPhoneNumberMaxLength
        txtOwnerMobile.MaxLength = Global.AirstripsDB.Options.ContactMobilePhoneNumberMaxLength
        txtOwnerFax.MaxLength = Global.AirstripsDB.Options.ContactFaxNumberMaxLength
        cmbState.MaxLength = Global.AirstripsDB.Options.AirstripStateOrTerritoryMaxLength
        txtReferenceTrack.MaxLength = Global.AirstripsDB.Options.AirstripReferenceTrackMaxLength

        ' The Edit menu receives the workspace's drop-down items; TabSelectedChanged enables it
        ' only on the details tab.
        wsAirstrip.AttachDropDownMenuTo(mnuEdit)

        ' Surfaces and categories are listed by name and states by abbreviation.
        SurfacesLoad(cmbRunway0Surfaces)
        SurfacesLoad(cmbRunway1Surfaces)
        CategoriesLoad()
        StatesLoad()

        Dim objPredefinedImage As ImageEditor.Images.PredefinedImage
        For Each objPredefinedImage In AirstripDatabaseWrapper.AirstripsDB.PredefinedImages
            tbrAirstripEditor.AddImage(objPredefinedImage)
        Next

        ' Applies the Edit menu state for the tab selected at start-up, since SelectedIndexChanged
        ' has not fired yet.
        TabSelectedChanged()

    End Sub
    ''' <summary>
    ''' Closing is cancelled only when the save prompt returns Cancel; any other result lets the
    ''' form close.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        e.Cancel = (AirstripSaveUI() = Windows.Forms.DialogResult.Cancel)

    End Sub
    ''' <summary>
    ''' The blank airstrip is created in this same handler as the timer start, so pobjAirstrip is
    ''' set before the tick handler reads its Name.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tmrRefresh.Start()
        AirstripDisplayNew()

    End Sub
    ''' <summary>
    ''' Clears the edited state, creates a new airstrip through Airstrips.Add and loads it into the
    ''' controls.
    ''' </summary>
    Private Sub AirstripDisplayNew()

        pobjFormEdited.Reset()
        pobjAirstrip = AirstripDatabaseWrapper.AirstripsDB.Airstrips.Add()
        AirstripLoad(pobjAirstrip)

    End Sub
    ''' <summary>
    ''' Runs once the form is visible, so the Find dialog opens over the blank airstrip created in
    ''' Load; cancelling it leaves that blank airstrip in place.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        AirstripFind()

    End Sub

    ''' <summary>
    ''' Shared by both runway surface boxes. Items are appended, so a second call on the same box
    ''' would list each surface twice.
    ''' </summary>
    Private Sub SurfacesLoad(ByVal cmbBox As ComboBox)

        Dim objSurface As AirstripsDB.Surface
        For Each objSurface In AirstripDatabaseWrapper.AirstripsDB.Surfaces
            cmbBox.Items.Add(objSurface.Name)
        Next
    End Sub
    Private Sub StatesLoad()

        Dim objState As AirstripsDB.State
        For Each objState In AirstripDatabaseWrapper.AirstripsDB.States
            cmbState.Items.Add(objState.Abbreviation)
        Next

    End Sub
    Private Sub CategoriesLoad()

        Dim objCatgory As AirstripsDB.Category
        For Each objCatgory In AirstripDatabaseWrapper.AirstripsDB.Categories
            cmbCategory.Items.Add(objCatgory.Name)
        Next

    End Sub
    ''' <summary>
    ''' Copies the airstrip's fields into the controls. Each assignment fires a change handler that
    ''' writes into pobjAirstrip rather than objAirstrip, so callers set pobjAirstrip to the record
    ''' first; every caller here passes pobjAirstrip itself.
    ''' </summary>
    Private Sub AirstripLoad(ByVal objAirstrip As AirstripsDB.Airstrip)

        Dim intRunwayIndex As Integer

        ' With the listener off, ImageAdded returns early for the images re-added further down, so
        ' they are not appended to VisualObjects a second time, and AbbreviationUniqueTest stays
        ' silent.
        pobjFormEdited.ListenerDisable()

        txtName.Text = objAirstrip.Name
        cmbCategory.Text = objAirstrip.Category
        txtAbbreviation.Text = objAirstrip.Abbreviation
        cmbState.Text = pobjAirstrip.StateOrTerritory
        dtpLastInspectionDate.Value = objAirstrip.LastInspectionDate
        txtLastInspectionBy.Text = objAirstrip.LastInspectionBy
        txtWACName.Text = objAirstrip.WorldAeronauticalChartName
        txtWACNumber.Text = objAirstrip.WorldAeronauticalChartNumber
        txtLongitude.Value = objAirstrip.Location.Longitude
        txtLatitude.Value = objAirstrip.Location.Latitude

        ' Runways are indexed 0 and 1, and the form has fixed controls for exactly those two.
        txtRunway0Direction.Value = objAirstrip.Runways(0).Direction
        ' Numeric values are shown through CStr, so a zero width appears as 0 rather than as an
        ' empty box.
        txtRunway0Width.Text = CStr(objAirstrip.Runways(0).Width)
        txtRunway0StripWidth.Text = CStr(objAirstrip.Runways(0).StripWidth)
        txtRunway0Slope.Text = objAirstrip.Runways(0).Slope
        txtRunway0Length.Text = CStr(objAirstrip.Runways(0).Length)
        cmbRunway0Surfaces.Text = objAirstrip.Runways(0).Surface

        txtRunway1Direction.Value = objAirstrip.Runways(1).Direction
        txtRunway1Length.Text = CStr(objAirstrip.Runways(1).Length)
        txtRunway1Width.Text = CStr(objAirstrip.Runways(1).Width)
        txtRunway1StripWidth.Text = CStr(objAirstrip.Runways(1).StripWidth)
        txtRunway1Slope.Text = objAirstrip.Runways(1).Slope
        cmbRunway1Surfaces.Text = objAirstrip.Runways(1).Surface

        txtElevation.Text = CStr(objAirstrip.Elevation)
        chkWindsock.Checked = objAirstrip.Windsock
        txtWindsock.Text = objAirstrip.WindsockComments
        chkMarkers.Checked = objAirstrip.Markers
        txtMarkers.Text = objAirstrip.MarkersComments
        chkLighting.Checked = objAirstrip.Lighting
        txtLighting.Text = objAirstrip.LightingComments
        chkFuel.Checked = objAirstrip.Fuel
        txtFuel.Text = objAirstrip.FuelComments

        txtContactName.Text = objAirstrip.Contact.Name
        txtContactPhone.Text = objAirstrip.Contact.PhoneNumber
        txtContactMobile.Text = objAirstrip.Contact.MobilePhoneNumber
        txtContactFax.Text = objAirstrip.Contact.FaxNumber
        txtOwnerName.Text = objAirstrip.Owner.Name
        txtOwnerPhone.Text = objAirstrip.Owner.PhoneNumber
        txtOwnerMobile.Text = objAirstrip.Owner.MobilePhoneNumber
        txtOwnerFax.Text = objAirstrip.Owner.FaxNumber
        txtSpecialProcedures.Text = objAirstrip.SpecialProcedures
        txtComments.Text = objAirstrip.Comments

        txtReferenceTrack.Text = objAirstrip.Reference.Track
        txtReferenceDistance.Text = CStr(objAirstrip.Reference.Distance)
        txtReferenceLowestSafeAltitude.Text = CStr(objAirstrip.Reference.LowestSafeAltitude)

        ' Replaces the workspace images with the airstrip's visual objects. Because the listener
        ' is off, each Add raises ImageAdded without touching VisualObjects or the edited flag.
        wsAirstrip.Images.Clear()
        For Each objImage As ImageEditor.Images.Image In objAirstrip.VisualObjects
            wsAirstrip.Images.Add(objImage)
        Next

        AirstripDisplaySatelliteImage(objAirstrip)

        ' Focus moves while the listener is still off, so a LostFocus on the abbreviation box
        ' caused by this move does not run the uniqueness warning.
        txtName.Focus()
        pobjFormEdited.ListenerEnable()

        ' Loading fired txtAbbreviation_TextChanged, which set this flag, so it is cleared here.
        ' Both runways are re-armed, so entering a direction can offer to create an image again.
        pbAbbreviationEdited = False
        For intRunwayIndex = 0 To 1
            pbRunwayPromptForCreate(intRunwayIndex) = True
        Next

    End Sub
#End Region
#Region "Events"
    ''' <summary>
    ''' The field handlers below copy each control's value into the current airstrip on every
    ''' change, so the record follows the form as the user types.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        pobjAirstrip.Name = txtName.Text
    End Sub
    Private Sub cmbState_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbState.TextChanged

        pobjAirstrip.StateOrTerritory = cmbState.Text

    End Sub
    Private Sub cmbCategory_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCategory.TextChanged

        pobjAirstrip.Category = cmbCategory.Text

    End Sub
    ''' <summary>
    ''' The uniqueness check runs when the box loses focus, not on each keystroke.
    ''' </summary>
    Private Sub txtAbbreviation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAbbreviation.LostFocus

        AbbreviationUniqueTest()

    End Sub
    ''' <summary>
    ''' Warns at most once per edit: the flag is cleared before the check, and an empty abbreviation
    ''' is never tested. The warning does not block, so a duplicate stays in the airstrip. For
    ''' example, typing an existing abbreviation and tabbing away shows one warning; tabbing through
    ''' the box again without typing shows none.
    ''' </summary>
    Private Sub AbbreviationUniqueTest()

        If (pbAbbreviationEdited And pobjFormEdited.ListenerEnabled) Then
            pbAbbreviationEdited = False
            If (pobjAirstrip.Abbreviation <> String.Empty) AndAlso Not pobjAirstrip.AbbreviationIsUnique Then
                MessageBox.Show("Warning: The abbreviation '" + pobjAirstrip.Abbreviation + "' already exists within the database. Please ensure you are not creating or editing an existing airstirp. Press OK to continue.", "Airstrips", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Marks the abbreviation as edited, so the next focus loss runs AbbreviationUniqueTest.
    ''' </summary>
    Private Sub txtAbbreviation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAbbreviation.TextChanged

        pobjAirstrip.Abbreviation = txtAbbreviation.Text
        pbAbbreviationEdited = True

    End Sub
    Private Sub wsAirstrip_ImageStyleChanged(ByVal objImage As ImageEditor.Images.Image) Handles wsAirstrip.ImageStyleChanged

    End Sub
    ''' <summary>
    ''' Unlike the other handlers, this one checks for Nothing, so a value change before the first
    ''' airstrip is assigned is ignored.
    ''' </summary>
    Private Sub dtpLastInspectionDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpLastInspectionDate.ValueChanged

        If pobjAirstrip IsNot Nothing Then
            pobjAirstrip.LastInspectionDate = dtpLastInspectionDate.Value
        End If

    End Sub

    ''' <summary>
    ''' The parsed value is narrowed with CShort. A value outside -32768 to 32767, for example
    ''' 40000, makes CShort throw an OverflowException from this handler; the other runway size
    ''' handlers work the same way.
    ''' </summary>
    Private Sub txtRunway0Width_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway0Width.TextChanged

        pobjAirstrip.Runways(0).Width = CShort(IntegerParse(txtRunway0Width.Text))

    End Sub
    Private Sub txtRunway0StripWidth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway0StripWidth.TextChanged

        pobjAirstrip.Runways(0).StripWidth = CShort(IntegerParse(txtRunway0StripWidth.Text))

    End Sub
    Private Sub txtRunway0Slope_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway0Slope.TextChanged

        pobjAirstrip.Runways(0).Slope = txtRunway0Slope.Text

    End Sub
    ''' <summary>
    ''' Sets the length-changed flag that AirstripRunwayImageLengthUpdate reads when a length box
    ''' loses focus.
    ''' </summary>
    Private Sub txtRunway1Length_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway1Length.TextChanged

        pbRunwayLengthChanged = True
        pobjAirstrip.Runways(1).Length = CShort(IntegerParse(txtRunway1Length.Text))

    End Sub
    Private Sub txtRunway1Width_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway1Width.TextChanged

        pobjAirstrip.Runways(1).Width = CShort(IntegerParse(txtRunway1Width.Text))

    End Sub
    Private Sub txtRunway1StripWidth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway1StripWidth.TextChanged

        pobjAirstrip.Runways(1).StripWidth = CShort(IntegerParse(txtRunway1StripWidth.Text))

    End Sub
    Private Sub txtRunway1Slope_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway1Slope.TextChanged

        pobjAirstrip.Runways(1).Slope = txtRunway1Slope.Text

    End Sub
    ''' <summary>
    ''' On leaving the box, offers to rebuild runway 0's image with the new surface. TextChanged has
    ''' already stored the text and set the changed flag.
    ''' </summary>
    Private Sub cmbRunway0Surfaces_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRunway0Surfaces.LostFocus

        AirstripRunwayImageSurfaceUpdate(0, cmbRunway0Surfaces.Text)

    End Sub
    Private Sub cmbRunway0Surfaces_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRunway0Surfaces.TextChanged

        pobjAirstrip.Runways(0).Surface = cmbRunway0Surfaces.Text
        pbRunwaySurfaceChanged = True
    End Sub
    Private Sub cmbRunway1Surfaces_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRunway1Surfaces.LostFocus

        AirstripRunwayImageSurfaceUpdate(1, cmbRunway1Surfaces.Text)

    End Sub
    Private Sub cmbRunway1Surfaces_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRunway1Surfaces.TextChanged

        pobjAirstrip.Runways(1).Surface = cmbRunway1Surfaces.Text
        pbRunwaySurfaceChanged = True

    End Sub
    ''' <summary>
    ''' Elevation is stored without the Short narrowing used for the runway sizes.
    ''' </summary>
    Private Sub txtElevation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtElevation.TextChanged

        pobjAirstrip.Elevation = IntegerParse(txtElevation.Text)

    End Sub
    Private Sub txtWindsock_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWindsock.TextChanged

        pobjAirstrip.WindsockComments = txtWindsock.Text

    End Sub
    Private Sub chkWindsock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWindsock.CheckedChanged

        pobjAirstrip.Windsock = chkWindsock.Checked

    End Sub
    Private Sub chkMarkers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMarkers.CheckedChanged

        pobjAirstrip.Markers = chkMarkers.Checked

    End Sub
    Private Sub chkLighting_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLighting.CheckedChanged

        pobjAirstrip.Lighting = chkLighting.Checked

    End Sub
    Private Sub chkFuel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFuel.CheckedChanged

        pobjAirstrip.Fuel = chkFuel.Checked

    End Sub
    Private Sub txtMarkers_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMarkers.TextChanged

        pobjAirstrip.MarkersComments = txtMarkers.Text

    End Sub
    Private Sub txtLighting_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLighting.TextChanged

        pobjAirstrip.LightingComments = txtLighting.Text

    End Sub
    Private Sub txtFuel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFuel.TextChanged

        pobjAirstrip.FuelComments = txtFuel.Text

    End Sub
    Private Sub txtContactName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactName.TextChanged

        pobjAirstrip.Contact.Name = txtContactName.Text

    End Sub
    Private Sub txtContactPhone_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactPhone.TextChanged

        pobjAirstrip.Contact.PhoneNumber = txtContactPhone.Text

    End Sub
    Private Sub txtContactMobile_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactMobile.TextChanged

        pobjAirstrip.Contact.MobilePhoneNumber = txtContactMobile.Text

    End Sub
    Private Sub txtContactFax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactFax.TextChanged

        pobjAirstrip.Contact.FaxNumber = txtContactFax.Text

    End Sub
    Private Sub txtOwnerName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOwnerName.TextChanged

        pobjAirstrip.Owner.Name = txtOwnerName.Text

    End Sub
    Private Sub txtOwnerPhone_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOwnerPhone.TextChanged

        pobjAirstrip.Owner.PhoneNumber = txtOwnerPhone.Text

    End Sub
    Private Sub txtOwnerMobile_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOwnerMobile.TextChanged

        pobjAirstrip.Owner.MobilePhoneNumber = txtOwnerMobile.Text

    End Sub
    Private Sub txtOwnerFax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOwnerFax.TextChanged

        pobjAirstrip.Owner.FaxNumber = txtOwnerFax.Text

    End Sub
    Private Sub txtSpecialProcedures_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpecialProcedures.TextChanged

        pobjAirstrip.SpecialProcedures = txtSpecialProcedures.Text

    End Sub
    Private Sub txtComments_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComments.TextChanged

        pobjAirstrip.Comments = txtComments.Text

    End Sub
    ''' <summary>
    ''' Despite its name, this handles the WAC number box.
    ''' </summary>
    Private Sub txtMACChartReference_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWACNumber.TextChanged

        pobjAirstrip.WorldAeronauticalChartNumber = txtWACNumber.Text

    End Sub
    Private Sub txtLastInspectionBy_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLastInspectionBy.TextChanged

        pobjAirstrip.LastInspectionBy = txtLastInspectionBy.Text

    End Sub
    ''' <summary>
    ''' Longitude and latitude are taken from the controls' Value properties, not from their Text.
    ''' </summary>
    Private Sub txtLongitude_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLongitude.TextChanged

        pobjAirstrip.Location.Longitude = txtLongitude.Value

    End Sub
    Private Sub txtLatitude_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLatitude.TextChanged

        pobjAirstrip.Location.Latitude = txtLatitude.Value

    End Sub
    ''' <summary>
    ''' Leaving a direction box brings runway 0's workspace image in line with the direction just
    ''' entered.
    ''' </summary>
    Private Sub txtRunway0Direction_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway0Direction.LostFocus

        AirstripRunwayImageUpdate(0, cmbRunway0Surfaces.Text)

    End Sub
    ''' <summary>
    ''' Works in three cases. An existing image is removed if the direction was cleared, or turned
    ''' to the new direction otherwise. With no image, the user is asked whether to create one, but
    ''' only once the form has been edited, the runway's prompt flag is armed and a direction is
    ''' set.
    ''' </summary>
    Private Sub AirstripRunwayImageUpdate(ByVal intRunway As Integer, ByVal strSurfaceType As String)

        Dim objImage As AirstripsDB.AirstripImage
        Dim objRunway As AirstripsDB.AirstripRunway

        objRunway = pobjAirstrip.Runways(intRunway)

        If (objRunway.ImageIsSet) Then
            ' A cleared direction detaches the image and re-arms the prompt, so entering a
            ' direction later offers to create one again.
            If (objRunway.Direction.IsNull) Then
                wsAirstrip.Images.Remove(objRunway.Image)
                objRunway.ImageClear()
                pbRunwayPromptForCreate(intRunway) = True
            Else
                objRunway.Image.Direction = objRunway.Direction
            End If
            wsAirstrip.Invalidate()
        ElseIf pobjFormEdited.Value AndAlso _
            pbRunwayPromptForCreate(intRunway) AndAlso Not objRunway.Direction.IsNull Then

            If (MessageBox.Show("Do you want to automatically create an airstrip image at the entered angle?", "Airstrips", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                objImage = pobjAirstrip.Runways(intRunway).ImageCreate()
                ' The add flag is lowered around the Add, so ImageAdded marks the form edited but
                ' does not append the image to VisualObjects.
                pbAirstripVisualObjectsAdd = False
                wsAirstrip.Images.Add(objImage)
                pbAirstripVisualObjectsAdd = True
                ' The new image is placed at workspace point (300, 300) after it is added.
                objImage.Location = New Point(300, 300)
            End If
            ' Disarmed whatever the answer. After a No there is no image to delete, so the
            ' question is not repeated for this runway until an airstrip is loaded again.
            pbRunwayPromptForCreate(intRunway) = False
        End If

        objRunway = Nothing

    End Sub
    Private Sub txtRunway0Length_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway0Length.LostFocus

        AirstripRunwayImageLengthUpdate(0)

    End Sub
    Private Sub txtRunway1Length_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway1Length.LostFocus

        AirstripRunwayImageLengthUpdate(1)

    End Sub
    ''' <summary>
    ''' Prompts only when the runway has an image, a length was typed since the last check and the
    ''' length is above zero; for example, clearing the box to 0 gives no prompt. The flag is shared
    ''' by both runways and is cleared afterwards in every case.
    ''' </summary>
    Private Sub AirstripRunwayImageLengthUpdate(ByVal intRunway As Integer)

        Dim objRunway As AirstripsDB.AirstripRunway = pobjAirstrip.Runways(intRunway)
        If objRunway.ImageIsSet AndAlso pbRunwayLengthChanged AndAlso objRunway.Length > 0 AndAlso _
            (MessageBox.Show("Do you want to modify the length of the airstrip image?", "Airstrips", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
            objRunway.Image.Length = objRunway.Length
            wsAirstrip.Invalidate()
        End If

        objRunway = Nothing
        pbRunwayLengthChanged = False

    End Sub
    ''' <summary>
    ''' Swaps the runway's image for a new one built from the runway's current surface and placed at
    ''' the old image's location.
    ''' </summary>
    Private Sub AirstripRunwayImageSurfaceUpdate(ByVal intRunway As Integer, ByVal strNewSurface As String)

        Dim objDeletedAirstripImage As AirstripsDB.AirstripImage
        Dim objNewAirstripImage As AirstripsDB.AirstripImage
        Dim objRunway As AirstripsDB.AirstripRunway = pobjAirstrip.Runways(intRunway)

        If objRunway.ImageIsSet AndAlso pbRunwaySurfaceChanged Then
            If (MessageBox.Show("Do you want to modify the surface type of the airstrip image?", "Airstrips", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                objDeletedAirstripImage = objRunway.Image
                objRunway.ImageClear()
                ' Lowering the delete flag stops ImageDeleted from detaching a runway or deleting
                ' a visual object during this internal removal; ImageClear above has already
                ' detached the runway.
                pbAirstripVisualObjectsDelete = False
                wsAirstrip.Images.Remove(objDeletedAirstripImage)
                pbAirstripVisualObjectsDelete = True
                objNewAirstripImage = objRunway.ImageCreate()
                objNewAirstripImage.Location = objDeletedAirstripImage.Location
                ' The add flag likewise stops ImageAdded from appending the replacement to
                ' VisualObjects.
                pbAirstripVisualObjectsAdd = False
                wsAirstrip.Images.Add(objNewAirstripImage)
                pbAirstripVisualObjectsAdd = True
                wsAirstrip.Invalidate()
            End If
            ' Cleared only inside this branch; when the runway has no image, the flag stays as
            ' TextChanged left it.
            pbRunwaySurfaceChanged = False
        End If

        objRunway = Nothing

    End Sub
    Private Sub txtRunway0Direction_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway0Direction.TextChanged

        pobjAirstrip.Runways(0).Direction = txtRunway0Direction.Value

    End Sub
    Private Sub txtRunway1Direction_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway1Direction.LostFocus

        AirstripRunwayImageUpdate(1, cmbRunway1Surfaces.Text)

    End Sub
    Private Sub txtRunway1Direction_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunway1Direction.TextChanged

        pobjAirstrip.Runways(1).Direction = txtRunway1Direction.Value

    End Sub
#End Region
#Region "wsAirstrip"
    ''' <summary>
    ''' When the workspace paints a bitmap that is the very Source object of the default predefined
    ''' airstrip image (a reference comparison with Is), this returns a copy of that predefined
    ''' image through the ByRef argument. Other bitmaps leave the argument untouched.
    ''' </summary>
    Private Sub wsAirstrip_CustomizePaintImage(ByVal objImage As System.Drawing.Image, ByRef objCustomizedImage As ImageEditor.Images.PredefinedImage) Handles wsAirstrip.CustomizePaintImage

        Dim objAirstripDefaultImage As AirstripsDB.AirstripImage = AirstripDatabaseWrapper.AirstripsDB.PredefinedImages.AirstripDefault

        If (objImage Is objAirstripDefaultImage.Source) Then
            objCustomizedImage = CType(objAirstripDefaultImage.Copy(), ImageEditor.Images.PredefinedImage)
        End If

        objAirstripDefaultImage = Nothing

    End Sub
    ''' <summary>
    ''' Does nothing while the listener is off, which is how the images re-added by AirstripLoad are
    ''' skipped. Otherwise a workspace image joins VisualObjects unless the add flag is lowered, and
    ''' the form is marked edited either way.
    ''' </summary>
    Private Sub wsAirstrip_ImageAdded(ByVal objImage As ImageEditor.Images.Image) Handles wsAirstrip.ImageAdded

        If Not (pobjFormEdited.ListenerEnabled = True) Then
            Return
        End If

        If pbAirstripVisualObjectsAdd Then
            pobjAirstrip.VisualObjects.Add(objImage)
        End If

        pobjFormEdited.Set()

    End Sub
    ''' <summary>
    ''' Airstrip images removed with the delete flag raised either detach from their runway,
    ''' re-arming its create prompt, or are deleted from VisualObjects if no runway owns them. With
    ''' the flag lowered the model is unchanged. Other image types are always deleted from
    ''' VisualObjects, and each deletion marks the form edited.
    ''' </summary>
    Private Sub wsAirstrip_ImageDeleted(ByVal objImage As ImageEditor.Images.Image) Handles wsAirstrip.ImageDeleted

        Dim objAirstripRunway As AirstripsDB.AirstripRunway

        If TypeOf (objImage) Is AirstripsDB.AirstripImage Then
            If pbAirstripVisualObjectsDelete Then
                objAirstripRunway = pobjAirstrip.VisualObjects.AssociatedRunwayImage(objImage)
                If Not objAirstripRunway Is Nothing Then
                    objAirstripRunway.ImageClear()
                    pbRunwayPromptForCreate(objAirstripRunway.Index) = True
                Else
                    pobjAirstrip.VisualObjects.Delete(objImage)
                End If
            End If
        Else
            pobjAirstrip.VisualObjects.Delete(objImage)
        End If
        pobjFormEdited.Set()

    End Sub
    Private Sub wsAirstrip_ImageMoved(ByVal objImage As ImageEditor.Images.Image) Handles wsAirstrip.ImageMoved

        pobjFormEdited.Set()

    End Sub
    ''' <summary>
    ''' Rotating a runway's image writes the image's direction back to the runway and into the
    ''' matching direction box; an image with no runway only marks the form edited. An index other
    ''' than 0 or 1 throws NotSupportedException, because there are only two direction boxes.
    ''' </summary>
    Private Sub wsAirstrip_ImageRotated(ByVal objImage As ImageEditor.Images.Image) Handles wsAirstrip.ImageRotated

        Dim objAirstripRunway As AirstripsDB.AirstripRunway = pobjAirstrip.VisualObjects.AssociatedRunwayImage(objImage)
        Dim objDirection As AirstripsDB.RunwayDirection

        If Not objAirstripRunway Is Nothing Then
            objDirection = CType(objImage, AirstripsDB.AirstripImage).Direction
            objAirstripRunway.Direction = objDirection
            Select Case objAirstripRunway.Index
                Case 0 : txtRunway0Direction.Value = objDirection
                Case 1 : txtRunway1Direction.Value = objDirection
                Case Else
                    Throw New NotSupportedException()
            End Select
        End If
        pobjFormEdited.Set()

    End Sub
    Private Sub wsAirstrip_ImageSized(ByVal objImage As ImageEditor.Images.Image) Handles wsAirstrip.ImageSized

        pobjFormEdited.Set()

    End Sub
#End Region
#Region "tab"
    Private Sub tabAirstrip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabAirstrip.SelectedIndexChanged

        TabSelectedChanged()

    End Sub
    ''' <summary>
    ''' The Edit menu is enabled only while the details tab is selected.
    ''' </summary>
    Private Sub TabSelectedChanged()

        mnuEdit.Enabled = Me.tabAirstrip.SelectedTab Is Me.tabAirstripDetails

    End Sub
#End Region
#Region "UI Actions"
    ''' <summary>
    ''' New, Find and Print, from the menu or the toolbar, go through AirstripSaveUI first. Save
    ''' calls AirstripSave directly, and Exit calls ProgramClose.
    ''' </summary>
    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click

        AirstripNew()

    End Sub
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFind.Click

        AirstripFind()

    End Sub
    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click

        AirstripSave()

    End Sub
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click

        AirstripPrint()

    End Sub
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click

        ProgramClose()

    End Sub
    ''' <summary>
    ''' Polls the state on each tick. The title is Airstrips, plus ' - ' and the name when the name
    ''' is not empty, plus '*' when edited; for example, 'Airstrips - KILO*' for an edited airstrip
    ''' named KILO. The satellite tab caption is written only when it differs, so it is not
    ''' reassigned on every tick.
    ''' </summary>
    Private Sub tmrRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick

        Dim strSatelliteImageTabName As String

        Dim strFormTextName As String = "Airstrips"
        If pobjAirstrip.Name <> String.Empty Then
            strFormTextName += " - " + pobjAirstrip.Name
        End If
        If (pobjFormEdited.Value = True) Then
            strFormTextName += "*"
        End If
        Me.Text = strFormTextName

        strSatelliteImageTabName = String.Empty
        If Not pobjAirstrip Is Nothing AndAlso (pobjAirstrip.SatelliteImageIsSet) Then
            strSatelliteImageTabName = "Satellite Image (Available)"
            ' The saved date uses the current culture's short date format.
            mnuSatelliteImageSavedDate.Text = "Satellite Image Saved: " + pobjAirstrip.SatelliteImageSetDate.ToShortDateString()
        Else
            strSatelliteImageTabName = "Satellite Image"
            mnuSatelliteImageSavedDate.Text = "Satellite Image Saved:"
        End If
        If tabSatelliteImage.Text <> strSatelliteImageTabName Then
            tabSatelliteImage.Text = strSatelliteImageTabName
        End If
        ' Save is enabled only while there are unsaved edits.
        btnSave.Enabled = pobjFormEdited.Value
        mnuSave.Enabled = pobjFormEdited.Value

    End Sub
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click

        AirstripNew()

    End Sub
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click

        AirstripFind()

    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        AirstripSave()

    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        AirstripPrint()

    End Sub
#End Region

#Region "Airstrip"
    ''' <summary>
    ''' Asks to save first, and Cancel stops here. On OK, the chosen airstrip becomes current and is
    ''' loaded, the details tab is shown and the editor switches to the select, position and size
    ''' tool. The dialog is disposed whatever the result.
    ''' </summary>
    Private Sub AirstripFind()

        If (AirstripSaveUI() <> Windows.Forms.DialogResult.Cancel) Then
            Dim Find As New frmFind()
            If Find.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                pobjAirstrip = Find.SelectedAirstrip
                AirstripLoad(pobjAirstrip)
                tabAirstrip.SelectedTab = tabAirstripDetails
                tbrAirstripEditor.CurrentTool = New ImageEditor.Tools.SelectPositionSizeTool()
                Cursor.Current = Cursors.Default
            End If
            Find.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Unlike AirstripDisplayNew, this does not call pobjFormEdited.Reset itself.
    ''' </summary>
    Private Sub AirstripNew()

        If (AirstripSaveUI() <> Windows.Forms.DialogResult.Cancel) Then
            pobjAirstrip = AirstripDatabaseWrapper.AirstripsDB.Airstrips.Add()
            AirstripLoad(pobjAirstrip)
        End If

    End Sub
    Private Sub AirstripPrint()

        If (AirstripSaveUI() <> Windows.Forms.DialogResult.Cancel) Then
            ' Refresh repaints the form after the save prompt closes and before the report viewer
            ' opens. The viewer is shown modeless, and the local reference is dropped at once.
            Me.Refresh()
            Dim frm As AirstripReportViewer = New AirstripReportViewer(pobjAirstrip)
            frm.Show()
            frm = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Same flow as AirstripPrint, but the viewer is built with no airstrip argument.
    ''' </summary>
    Private Sub AirstripPrintAll()

        If (AirstripSaveUI() <> Windows.Forms.DialogResult.Cancel) Then
            Me.Refresh()
            Dim frm As AirstripReportViewer = New AirstripReportViewer()
            frm.Show()
            frm = Nothing
        End If

    End Sub
#End Region

End Class
