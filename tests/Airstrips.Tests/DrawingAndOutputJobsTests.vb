Imports System.IO
Imports AirstripsDB
Imports CrystalDecisions.CrystalReports.Engine
Imports frmMain = Airstrips.frmMain

''' <summary>
''' Import, print, the diagram, the satellite image, About, Help and the remembered window sizes,
''' driven through frmMain and its dialogs as the program opens them.
''' </summary>
Partial Public Class AirstripsTests

    ''' <summary>
    ''' Shows frmMain on the connected database, answers the Find dialog it opens, runs objAction on
    ''' it and closes it; objAnswers answer the dialogs that follow. Returns their messages.
    ''' </summary>
    Private Shared Function RunMainForm(ByVal objAction As Action(Of frmMain), ByVal ParamArray objAnswers() As Action(Of Form)) As List(Of String)
        Dim objTexts As List(Of String) = MainRun(AddressOf FindFirstOrCancel, Sub(frm)
                                                                                  objAction(frm)
                                                                                  frm.Close()
                                                                              End Sub, objAnswers)
        objTexts.RemoveRange(0, 2)
        Return objTexts
    End Function

    ''' <summary>
    ''' Answers the Find dialog shown at start: searches for a saved airstrip (the only match opens
    ''' at once), or cancels when there is none.
    ''' </summary>
    Private Shared Sub FindFirstOrCancel(ByVal frmDialog As Form)
        If AirstripsDatabase.Instance.Airstrips.Count = 0 Then
            frmDialog.DialogResult = DialogResult.Cancel
        Else
            DirectCast(frmDialog, Global.Airstrips.frmFind).txtSearch.Text = AirstripsDatabase.Instance.Airstrips.First.Name
            DirectCast(frmDialog, Global.Airstrips.frmFind).btnFind.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Pumps messages until the condition holds (at most five seconds).
    ''' </summary>
    Private Shared Sub WaitUntil(ByVal objCondition As Func(Of Boolean))
        Dim dtEnd As Date = Now.AddSeconds(5)
        While Not objCondition() AndAlso Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Writes a Strip3 file: a header line, then one record per name with a valid position.
    ''' </summary>
    Private Function Strip3File(ByVal ParamArray strNames() As String) As String
        Dim strPath As String = Path.Combine(pstrFolder, "strips3.dat")
        Dim objLines As New List(Of String) From {"HEADER"}
        For Each strName As String In strNames
            objLines.Add(("0001" & strName.PadRight(19) & "AREA".PadRight(19) & "Public".PadRight(10) & Space(8) & "S33 52.5" & "E151 12.5").PadRight(509))
        Next
        File.WriteAllLines(strPath, objLines)
        Return strPath
    End Function

    ''' <summary>
    ''' Job 9: File > Import opens frmImport, which imports the file on a worker thread with a log
    ''' line per record, full progress and a closing line; in evaluation mode Import is off.
    ''' </summary>
    <Fact>
    Public Sub ImportFromTheFileMenuLogsEachRecordAndIsOffInEvaluationMode()
        Connect()
        Dim strPath As String = Strip3File("Alpha Strip", "Bravo Strip")
        Dim objLog As New List(Of String)
        Dim intProgress As Integer
        RunMainForm(Sub(frm) frm.mnuFileImport.PerformClick(),
                    Sub(frm)
                        Dim frmDialog As Global.Airstrips.frmImport = DirectCast(frm, Global.Airstrips.frmImport)
                        frmDialog.txtSourceFilePath.Text = strPath
                        frmDialog.btnImport.PerformClick()
                        For Each objItem As ListViewItem In frmDialog.lvwLog.Items
                            objLog.Add(objItem.Text)
                        Next
                        intProgress = frmDialog.prgImportProgress.Value
                        frmDialog.btnCancel.PerformClick()
                    End Sub)

        Assert.Equal({"Airstrip 'Alpha Strip' was imported successfully.", "Airstrip 'Bravo Strip' was imported successfully.", "Import Completed"}, objLog)
        Assert.Equal(100, intProgress)
        Assert.True(AirstripsDatabase.Instance.Airstrips.Exists("Bravo Strip"))

        AirstripsDatabase.Instance.Licencing.Evaluate()
        Using frmEvaluation As New frmMain
            Assert.False(frmEvaluation.mnuFileImport.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Import rules: Cancel while running stops between records and logs the cancel; a file that
    ''' does not exist is refused with a message and nothing is logged.
    ''' </summary>
    <Fact>
    Public Sub ImportCancelStopsBetweenRecordsAndAMissingFileIsRefused()
        Connect()
        Dim strNames(29) As String
        For intIndex As Integer = 0 To strNames.Length - 1
            strNames(intIndex) = "Strip " & intIndex
        Next
        Dim frmDialog As New Global.Airstrips.frmImport
        frmDialog.txtSourceFilePath.Text = Strip3File(strNames)
        Dim objTimer As New Timer With {.Interval = 10}
        AddHandler objTimer.Tick, Sub()
                                      If frmDialog.lvwLog.Items.Count > 0 Then
                                          objTimer.Stop()
                                          frmDialog.btnCancel.PerformClick()
                                      End If
                                  End Sub
        Dim strLast As String = Nothing
        Dim objTexts As List(Of String) = AnswerDialogs(Sub() frmDialog.ShowDialog(),
            Sub(frm)
                objTimer.Start()
                frmDialog.btnImport.PerformClick()
                strLast = frmDialog.lvwLog.Items(frmDialog.lvwLog.Items.Count - 1).Text
                frmDialog.txtSourceFilePath.Text = Path.Combine(pstrFolder, "missing.dat")
                frmDialog.lvwLog.Items.Clear()
                frmDialog.btnImport.PerformClick()
                frmDialog.Close()
            End Sub, Reply(DialogResult.OK))

        Assert.Equal("Import Cancelled", strLast)
        Assert.True(AirstripsDatabase.Instance.Airstrips.Count < strNames.Length)
        Assert.Contains("missing.dat' does not exist", objTexts(1))
        Assert.Empty(frmDialog.lvwLog.Items)
    End Sub

    ''' <summary>
    ''' Job 10: File > Print reports the airstrip shown, after the save prompt; a diagram wider
    ''' than the report bitmap's maximum is cropped with a warning before the report opens.
    ''' </summary>
    <Fact>
    Public Sub PrintReportsTheAirstripShownAndWarnsWhenItsDiagramIsCropped()
        Connect()
        Dim objTable As DataTable = Nothing
        Dim objTexts As List(Of String) = RunMainForm(
            Sub(frm)
                frm.txtName.Text = "Print Strip"
                frm.wsAirstrip.Images.Add(New ImageEditor.Images.Rectangle(New Drawing.Rectangle(0, 0, 2500, 100)))
                frm.mnuPrint.PerformClick()
            End Sub,
            Reply(DialogResult.No), Reply(DialogResult.OK),
            Sub(frm)
                objTable = DirectCast(DirectCast(frm, Global.Airstrips.frmReportViewer).crvViewer.ReportSource, ReportDocument).DataSource.Tables("Airstrips")
                frm.Close()
            End Sub)

        Assert.Equal(3, objTexts.Count)
        Assert.StartsWith("Do you want to save changes", objTexts(0))
        Assert.Contains("cropped", objTexts(1))
        Assert.Equal("Airstrip", objTexts(2))
        Assert.Equal(1, objTable.Rows.Count)
        Assert.Equal("Print Strip", objTable.Rows(0)("Name"))
        Using objImage As Image = Image.FromStream(New MemoryStream(DirectCast(objTable.Rows(0)("Image"), Byte())))
            Assert.Equal(2000, objImage.Width)
        End Using
    End Sub

    ''' <summary>
    ''' Job 11: entering a runway direction offers a runway image at that angle; the image follows
    ''' later direction, length and surface edits, and rotating it (Editor > Remove Rotation) sets
    ''' the runway's direction.
    ''' </summary>
    <Fact>
    Public Sub RunwayImageIsOfferedFollowsTheRunwayAndItsRotationSetsTheDirection()
        Connect()
        Dim intRotation As Integer
        Dim objImages As New List(Of AirstripImage)
        Dim strDirection As String = Nothing
        Dim objTexts As List(Of String) = RunMainForm(
            Sub(frm)
                Dim objEnter = Sub(objControl As Control, strText As String)
                                   objControl.Focus()
                                   objControl.Text = strText
                                   frm.txtName.Focus()
                               End Sub
                objEnter(frm.txtRunway0Direction, "09/27")
                objImages.AddRange(frm.wsAirstrip.Images.OfType(Of AirstripImage))
                objEnter(frm.txtRunway0Direction, "12/30")
                intRotation = CInt(objImages(0).Rotation)
                objEnter(frm.txtRunway0Length, "650")
                objEnter(frm.cmbRunway0Surfaces, "Grass")
                objImages.AddRange(frm.wsAirstrip.Images.OfType(Of AirstripImage))
                frm.wsAirstrip.Images.OfType(Of AirstripImage).First.IsSelected = True
                frm.mnuEdit.DropDownItems.Cast(Of ToolStripItem).First(Function(o) o.Text = "&Remove Rotation").PerformClick()
                strDirection = frm.txtRunway0Direction.Text
            End Sub,
            Reply(DialogResult.Yes), Reply(DialogResult.Yes), Reply(DialogResult.Yes), Reply(DialogResult.No))

        Assert.Equal(4, objTexts.Count)
        Assert.Contains("automatically create an airstrip image", objTexts(0))
        Assert.Contains("modify the length", objTexts(1))
        Assert.Contains("modify the surface type", objTexts(2))
        Assert.Equal(2, objImages.Count)
        Assert.IsType(Of AirstripBitumen)(objImages(0))
        Assert.IsType(Of AirstripGrass)(objImages(1))
        Assert.Equal(0.5, objImages(1).ScaleY, 3)
        Assert.Equal(120, intRotation)
        Assert.Equal(New RunwayDirection(0).ToString, strDirection)
        Assert.NotEqual("12/30", strDirection)
    End Sub

    ''' <summary>
    ''' Job 12: a saved satellite image shows on the tab and the menu with its date once the
    ''' airstrip is found; a confirmed Clear removes it; pasting with no image on the clipboard
    ''' says so. (Mono's X11 clipboard hands no images to the program, so a paste can't be made.)
    ''' </summary>
    <Fact>
    Public Sub SatelliteImageShowsItsDateClearIsConfirmedAndAnEmptyClipboardIsRefused()
        Connect()
        Dim objAirstrip As Airstrip = AirstripsDatabase.Instance.Airstrips.Add()
        objAirstrip.Name = "Satellite Strip"
        objAirstrip.SatelliteImage = New Bitmap(40, 30)
        objAirstrip.Save()
        Dim strShown As String = Nothing
        Dim strCleared As String = Nothing
        Dim objTexts As List(Of String) = RunMainForm(
            Sub(frm)
                WaitUntil(Function() frm.tabSatelliteImage.Text <> "Satellite Image")
                strShown = frm.tabSatelliteImage.Text & "|" & frm.mnuSatelliteImageSavedDate.Text
                frm.ClearSnapshotToolStripMenuItem.PerformClick()
                WaitUntil(Function() frm.tabSatelliteImage.Text = "Satellite Image")
                strCleared = frm.tabSatelliteImage.Text & "|" & frm.mnuSatelliteImageSavedDate.Text
                Clipboard.Clear()
                frm.SaveSnapshotFromClipboard.PerformClick()
            End Sub,
            Reply(DialogResult.Yes), Reply(DialogResult.OK), Reply(DialogResult.No))

        Assert.Equal("Satellite Image (Available)|Satellite Image Saved: " & Date.Today.ToShortDateString, strShown)
        Assert.Equal("Satellite Image|Satellite Image Saved:", strCleared)
        Assert.Equal(3, objTexts.Count)
        Assert.Contains("clear the satellite image", objTexts(0))
        Assert.Contains("PrintScreen", objTexts(1))
    End Sub

    ''' <summary>
    ''' Job 13: Help > About shows the About box with its close button, which closes it.
    ''' </summary>
    <Fact>
    Public Sub HelpAboutShowsTheAboutBoxWithAClosingButton()
        Connect()
        Dim strProgram As String = Nothing
        RunMainForm(Sub(frm) frm.mnuAbout.PerformClick(),
                    Sub(frm)
                        Dim frmDialog As Global.Airstrips.frmAbout = DirectCast(frm, Global.Airstrips.frmAbout)
                        strProgram = frmDialog.lblProgram.Text
                        frmDialog.btnClose.PerformClick()
                    End Sub)

        Assert.StartsWith("Airstrips ", strProgram)
    End Sub

    ''' <summary>
    ''' Job 14: F1 looks for AirstripsHelp.chm beside the program and says where it is missing.
    ''' </summary>
    <Fact>
    Public Sub HelpF1SaysWhereTheMissingHelpFileIsExpected()
        Connect()
        Dim eShortcut As Keys
        Dim objTexts As List(Of String) = RunMainForm(
            Sub(frm)
                eShortcut = frm.HelpToolStripMenuItem.ShortcutKeys
                frm.HelpToolStripMenuItem.PerformClick()
            End Sub,
            Reply(DialogResult.OK))

        Assert.Equal(Keys.F1, eShortcut)
        Assert.Equal(1, objTexts.Count)
        Assert.Contains("'" & Path.Combine(Application.StartupPath, "AirstripsHelp.chm") & "'", objTexts(0))
    End Sub

    ''' <summary>
    ''' Job 16: a dialog's size and its list's column widths are kept when it closes and restored
    ''' the next time it opens; one closed minimized opens as it was before.
    ''' </summary>
    <Fact>
    Public Sub WindowSizeAndListColumnsAreRememberedBetweenOpenings()
        Connect()
        Dim intWidth As Integer = 500 + Environment.TickCount Mod 100
        Dim frmFirst As New Global.Airstrips.frmFind
        ShowDialogAndDo(frmFirst, Sub()
                                      frmFirst.Width = intWidth
                                      frmFirst.lvwAirstips.Columns(1).Width = intWidth \ 5
                                      frmFirst.Close()
                                  End Sub)
        Dim frmSecond As New Global.Airstrips.frmFind
        Dim intRestored() As Integer = Nothing
        ShowDialogAndDo(frmSecond, Sub()
                                       intRestored = {frmSecond.Width, frmSecond.lvwAirstips.Columns(1).Width}
                                       frmSecond.WindowState = FormWindowState.Minimized
                                       frmSecond.Close()
                                   End Sub)
        Dim frmThird As New Global.Airstrips.frmFind
        Dim eState As FormWindowState
        ShowDialogAndDo(frmThird, Sub()
                                      eState = frmThird.WindowState
                                      frmThird.Close()
                                  End Sub)

        Assert.Equal({intWidth, intWidth \ 5}, intRestored)
        Assert.Equal(FormWindowState.Normal, eState)
    End Sub

End Class
