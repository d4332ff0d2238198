' Lets the user pick an existing file and import it through an importer obtained from the airstrip
' database wrapper, showing a progress bar and a message log. The import button starts a worker
' thread, then loops pumping UI messages until that thread ends, so the form stays responsive
' while the handler waits. Importer events arrive on the worker thread and are marshalled to the
' UI thread with Invoke before touching any control. Flags record whether an import is running,
' cancelled or failed; ImportStarted sets up the run and ImportCompleted reports the outcome and
' clears them.
Imports AirstripsDB
Public Class frmImport

#Region " Declarations "

  ''' <summary>
  ''' Assigned on the worker thread, so it stays Nothing until ImportThread has created the
  ''' importer.
  ''' </summary>
  Private WithEvents pobjImporter As IImporter
  Private pbIsRunning As Boolean
  Private pbCancelled As Boolean
  Private pbFailed As Boolean

#End Region

#Region " EventArgs "

  ''' <summary>
  ''' Signatures of the UI-thread handlers that the event handlers pass to Invoke.
  ''' </summary>
  Private Delegate Sub PercentageCompleted(ByVal intPercentage As Integer)
  Private Delegate Sub Progress(ByVal strProgressInformation As String, ByVal eType As IImporter.ProgressType)

#End Region

#Region " Edit box "

  ''' <summary>
  ''' With every key swallowed, the file dialog is the only way to set the path.
  ''' </summary>
  Private Sub txtSourceFilePath_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSourceFilePath.KeyPress
    ' Disable key presses
    e.Handled = True
  End Sub

#End Region

#Region " Import "

  Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click
    If dlgOpen.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      txtSourceFilePath.Text = dlgOpen.FileName.Trim
    End If
  End Sub

  Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
    If IO.File.Exists(txtSourceFilePath.Text) Then
      ' Start import processing
      ImportStarted()

      ' The path is handed to the worker, which must not read the text box itself.
      Dim thImportThread As New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf ImportThread))
      thImportThread.Start(txtSourceFilePath.Text)

      ' DoEvents lets Cancel, Escape and the worker's Invoke calls run; since Invoke waits for the
      ' UI thread, a plain blocking wait here would deadlock.
      While thImportThread.IsAlive
        Application.DoEvents()
        Threading.Thread.Sleep(100)
      End While

      ' Runs only after the worker has finished, so the cancel and failure flags are final.
      ImportCompleted()
    Else
      ' File wasn't found 
      MessageBox.Show("The file '" & txtSourceFilePath.Text & "' does not exist. Please re-select the file and then try again.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If
  End Sub

  Private Sub ImportThread(ByVal objSourceFilePath As Object)
    Try
      pobjImporter = AirstripDatabaseWrapper.AirstripsDB.Importer(CStr(objSourceFilePath))
      ' A cancel made before the importer existed is honoured here.
      If Not pbCancelled Then pobjImporter.Start()
    Catch ex As Exception
      pbFailed = True
      ' Calling the event handler directly routes the error through the same Invoke path as
      ' importer messages.
      Call pobjImporter_Progress("An error occurred. " & ex.Message & " " & ex.StackTrace, IImporter.ProgressType.Error)
    End Try
  End Sub

  Private Sub ImportStarted()
    Me.Cursor = Cursors.WaitCursor

    lvwLog.Items.Clear()
    prgImportProgress.Visible = True

    btnImport.Enabled = False
    btnSelectFile.Enabled = False
    btnCancel.Text = "Cancel"

    pbIsRunning = True
  End Sub

  Private Sub ImportCompleted()
    Me.Cursor = Cursors.Default

    btnImport.Enabled = True
    btnSelectFile.Enabled = True
    btnCancel.Text = "Close"

    ' A failure has already been logged, so it is not reported as completed.
    If pbCancelled = True Then
      Call Progress_("Import Cancelled", IImporter.ProgressType.Warning)
    ElseIf Not pbFailed Then
      Call Progress_("Import Completed", IImporter.ProgressType.Information)
    End If

    pbIsRunning = False
    ' Reset so the next import starts without a stale cancel or failure.
    pbCancelled = False
    pbFailed = False
  End Sub

#End Region

#Region " Import Thread Events "

  Private Sub pobjImporter_PercentageCompleted(ByVal intPercentage As Integer) Handles pobjImporter.PercentageCompleted
    ' Invoke is synchronous, so the importer waits until the bar has been updated.
    Call Me.Invoke(New PercentageCompleted(AddressOf PercentageCompleted_), intPercentage)
  End Sub
  Private Sub PercentageCompleted_(ByVal intPercentage As Integer)
    ' The value must lie between the bar's Minimum and Maximum or the assignment throws.
    prgImportProgress.Value = intPercentage
  End Sub

  Private Sub pobjImporter_Progress(ByVal strProgressInformation As String, ByVal eType As IImporter.ProgressType) Handles pobjImporter.Progress
    Call Me.Invoke(New Progress(AddressOf Progress_), strProgressInformation, eType)
  End Sub
  Private Sub Progress_(ByVal strProgressInformation As String, ByVal eType As IImporter.ProgressType)
    ' Carriage returns are removed so a message fills one row; eType serves as the item's image
    ' index.
    lvwLog.Items.Add(strProgressInformation.Replace(vbCr, String.Empty), eType).EnsureVisible()
  End Sub

#End Region

#Region " Cancel "

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Call Cancel()
  End Sub

  Private Sub Cancel()
    If pbIsRunning = True Then
      ' The importer may not exist yet; the flag still stops ImportThread from starting it.
      If pobjImporter IsNot Nothing Then pobjImporter.Cancel()
      pbCancelled = True
    Else
      ' When idle the button reads Close, so it closes the form.
      Me.Close()
    End If
  End Sub

  Private Sub frmImport_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    ' KeyPreview lets the form see Escape first.
    If e.KeyChar = Convert.ToChar(Keys.Escape) Then
      Cancel()
    End If
  End Sub

#End Region

#Region " Form Events "

  Private Sub frmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    Call Settings.Registry.FormRestore(Me, FormRestore.Type.Size)
  End Sub

  Private Sub frmImport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    ' Keeps the single column slightly narrower than the list as the form resizes.
    colDetails.Width = lvwLog.Size.Width - 20
  End Sub

#End Region

End Class
