' Part of the main airstrip form that handles saving, the unsaved-changes prompt, menu commands
' and several field edit handlers. Text boxes write straight into the current airstrip object
' pobjAirstrip, and numeric fields are parsed through IntegerParse. The pobjFormEdited object
' records unsaved changes. AirstripSaveUI asks whether to save before continuing and returns
' Cancel when the user cancels or the save fails validation; ProgramClose uses that result to
' decide whether to close. Satellite images are taken from the clipboard and shown through
' AirstripDisplaySatelliteImage.
Imports DatabaseObjects
Imports System.IO
Imports AirstripsDB
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Validates and saves the current airstrip. It returns False without saving when the name is
  ''' empty or belongs to a different airstrip, and in that case selects the details tab and focuses
  ''' the name box. The inequality test lets an airstrip keep its own existing name.
  ''' </summary>
  Private Function AirstripSave() As Boolean

    If pobjAirstrip.Name = String.Empty Then
      tabAirstrip.SelectedTab = tabAirstripDetails
      txtName.Focus()
      MessageBox.Show("Please enter a name for the airstrip and then try " & _
       "again.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return False
    End If

    ' Check that no other airstrip has the same name.
    If AirstripDatabaseWrapper.AirstripsDB.Airstrips.Exists(
     pobjAirstrip.Name) AndAlso _
     pobjAirstrip <> AirstripDatabaseWrapper.AirstripsDB.Airstrips(pobjAirstrip.Name) Then
      tabAirstrip.SelectedTab = tabAirstripDetails
      txtName.Focus()
      MessageBox.Show("An airstrip with the name '" & pobjAirstrip.Name & "' already exists. " & _
       "Please change the name and then try again.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return False
    End If

    ' Check that the abbreviation is unique.
    AbbreviationUniqueTest()

    Cursor.Current = Cursors.WaitCursor

    pobjAirstrip.Save()

    Cursor.Current = Cursors.Default

    ' The edited flag is cleared only after a successful save, so the next prompt does not ask
    ' again.
    pobjFormEdited.Reset()

    Return True

  End Function

  ''' <summary>
  ''' Returns Yes when nothing has been edited. Otherwise it returns the user's choice, changed to
  ''' Cancel if Yes was chosen but the save failed. Choosing No clears the edited flag without
  ''' saving, so callers treat any result other than Cancel as permission to continue.
  ''' </summary>
  Private Function AirstripSaveUI() As DialogResult

    Dim eAction As DialogResult

    If pobjFormEdited.Value Then

      eAction = MessageBox.Show( _
       "Do you want to save changes before continuing?", _
       MessageBoxButtons.YesNoCancel, _
       MessageBoxIcon.Question)

      Select Case eAction
        Case DialogResult.Yes
          Cursor.Current = Cursors.WaitCursor
          If AirstripSave() = False Then
            eAction = DialogResult.Cancel
          End If
          Cursor.Current = Cursors.Default
        Case DialogResult.No
          ' Reset the edited flags.
          pobjFormEdited.Reset()
      End Select

      Return eAction

    End If

    Return DialogResult.Yes

  End Function

  Private Sub ProgramClose()

    ' The form closes on Yes or No; only Cancel keeps it open.
    If AirstripSaveUI() <> DialogResult.Cancel Then
      Me.Close()
    End If

  End Sub

#Region "Menu File"

  Private Sub mnuAbout_Click(sender As Object, e As EventArgs) _
   Handles mnuAbout.Click

    Dim frmAbout As New frmAbout

    ' Display the close button.
    frmAbout.DisplayClose()

    frmAbout.ShowDialog()

  End Sub

  ''' <summary>
  ''' Returns 0 for any text Integer.Parse rejects, e.g. "abc" or "99999999999" both give 0.
  ''' </summary>
  Private Function IntegerParse(ByVal strText As String) As Integer

    Dim iInteger As Integer

    Try
      iInteger = Integer.Parse(strText)
    Catch ex As Exception
      iInteger = 0
    End Try

    Return iInteger

  End Function

  ''' <summary>
  ''' Opens the registration form, modal to this form, in purchased-user-licence mode with the
  ''' database's licencing object.
  ''' </summary>
  Private Sub mnuActivateComputerLicences_Click( _
   sender As Object, e As EventArgs) _
   Handles mnuActivateComputerLicences.Click

    ' Activate the licences of the computer.
    With New frmRegistration
      .Initialize("Airstrips", frmRegistration.RegistrationMode.PurchasedUserLicences, _
       AirstripDatabaseWrapper.AirstripsDB.Licencing)
      .ShowDialog(Me)

    End With

  End Sub

  Private Sub txtWACName_TextChanged(sender As Object, e As EventArgs) _
   Handles txtWACName.TextChanged
    pobjAirstrip.WorldAeronauticalChartName = txtWACName.Text
  End Sub

  Private Sub mnuFileImport_Click(sender As Object, e As EventArgs) _
   Handles mnuFileImport.Click

    Dim frmImport As New frmImport

    frmImport.ShowDialog(Me)

  End Sub

  Private Sub mnuAirstripDelete_Click(sender As Object, e As EventArgs) _
    Handles mnuAirstripDelete.Click

    ' Button2 (No) is the default button, so pressing Enter keeps the airstrip.
    If MessageBox.Show("Are you sure you want to delete the airstrip?", _
        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
        MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

      ' Delete the airstrip.
      AirstripDatabaseWrapper.AirstripsDB.Airstrips.Delete(pobjAirstrip)

      AirstripDisplayNew()

    End If

  End Sub

  Private Sub mnuPrintAll_Click(sender As Object, e As EventArgs) _
   Handles mnuPrintAll.Click
    AirstripPrintAll()
  End Sub

#End Region

  Private Sub txtReferenceTrack_TextChanged(sender As Object, e As EventArgs) _
   Handles txtReferenceTrack.TextChanged
    pobjAirstrip.Reference.Track = txtReferenceTrack.Text
  End Sub

  Private Sub txtReferenceDistance_TextChanged(sender As Object, e As EventArgs) _
   Handles txtReferenceDistance.TextChanged
    ' Text that is not a number stores 0 rather than being rejected.
    pobjAirstrip.Reference.Distance = IntegerParse(txtReferenceDistance.Text)
  End Sub

  Private Sub txtReferenceLowestSafeAltitude_TextChanged(sender As Object, e As EventArgs) _
   Handles txtReferenceLowestSafeAltitude.TextChanged
    pobjAirstrip.Reference.LowestSafeAltitude = IntegerParse(txtReferenceLowestSafeAltitude.Text)
  End Sub

  Private Sub txtRunway0Length_TextChanged(sender As Object, e As EventArgs) _
   Handles txtRunway0Length.TextChanged
    ' Set on every text change, even when the parsed value stays the same.
    pbRunwayLengthChanged = True
    ' The parsed integer is narrowed to Short for the runway length.
    pobjAirstrip.Runways(0).Length = CShort(IntegerParse(txtRunway0Length.Text))
  End Sub

  Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) _
   Handles HelpToolStripMenuItem.Click

    Dim strPath As String

    ' The help file is looked for in the application's startup folder.
    strPath = Path.Combine(Application.StartupPath, _
     "AirstripsHelp.chm")

    ' Check that the help file is present.
    If Not File.Exists(strPath) Then
      MessageBox.Show("The help file could not be found at '" & _
       strPath & "'. Re-install the software and then try again.", _
       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    ' Show the help file.
    Process.Start(strPath)

  End Sub

  ''' <summary>
  ''' Uses the clipboard image as the new satellite image, marks the form edited and switches to the
  ''' satellite tab. When the clipboard holds no image, it only shows instructions.
  ''' </summary>
  Private Sub SaveSnapshotFromClipboard_Click(sender As Object, e As EventArgs) _
   Handles SaveSnapshotFromClipboard.Click

    Dim objImage As Image

    ' Get an image from the clipboard.
    objImage = Clipboard.GetImage

    If objImage Is Nothing Then
      MessageBox.Show("Press the PrintScreen or ALT+PrintScreen key/s from " & _
       "the satellite imagery application (for example, Google Earth) to capture " & _
       "the image and then try again.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    pobjAirstrip.SatelliteImage = objImage

    pobjFormEdited.Set()

    AirstripDisplaySatelliteImage(pobjAirstrip)

    tabAirstrip.SelectedTab = tabSatelliteImage

  End Sub

  ''' <summary>
  ''' Shows the airstrip's image at actual size, or a centred placeholder resource when it has none.
  ''' </summary>
  Private Sub AirstripDisplaySatelliteImage(objAirstrip As Airstrip)

    If objAirstrip.SatelliteImage IsNot Nothing Then
      ' Display the satellite image.
      picSatelliteImage.Image = objAirstrip.SatelliteImage
      picSatelliteImage.SizeMode = PictureBoxSizeMode.Normal
    Else
      picSatelliteImage.Image = My.Resources.satellite_image_unavailable
      picSatelliteImage.SizeMode = PictureBoxSizeMode.CenterImage
    End If

  End Sub

  ''' <summary>
  ''' Setting the image to Nothing makes the placeholder appear, and marking the form edited lets
  ''' the removal be saved.
  ''' </summary>
  Private Sub ClearSatelliteImageToolStripMenuItem_Click(sender As Object, e As EventArgs) _
   Handles ClearSnapshotToolStripMenuItem.Click
    If MessageBox.Show("Are you sure you want to clear the satellite image?", _
        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
        MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

      pobjAirstrip.SatelliteImage = Nothing

      pobjFormEdited.Set()

      AirstripDisplaySatelliteImage(pobjAirstrip)

    End If
  End Sub
End Class
