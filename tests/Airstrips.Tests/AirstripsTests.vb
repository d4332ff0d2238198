Imports System.IO
Imports AirstripsDB
Imports CrystalDecisions.CrystalReports.Engine

' AirstripsDatabase is one shared instance, so tests that connect it must not run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test that needs the database connects the shared instance to a new temporary folder, as
''' Startup does, and the folder is removed afterwards.
''' </summary>
Partial Public Class AirstripsTests
    Implements IDisposable

    Private ReadOnly pstrFolder As String = Path.Combine(Path.GetTempPath(), "AirstripsTests_" & Guid.NewGuid.ToString("N"))

    Friend Sub Connect()
        Directory.CreateDirectory(pstrFolder)
        AirstripsDatabase.Instance.Connect(pstrFolder, "", "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(pstrFolder) Then Directory.Delete(pstrFolder, True)
    End Sub

    ''' <summary>
    ''' Shows the dialog modally, runs the action once it is shown, and returns its result.
    ''' </summary>
    Friend Shared Function ShowDialogAndDo(ByVal frmDialog As Form, ByVal objAction As Action) As DialogResult
        AddHandler frmDialog.Shown, Sub(sender, e) objAction()
        Return frmDialog.ShowDialog()
    End Function

    ''' <summary>
    ''' Runs objAction and answers, in the order they open, the modal dialogs it shows (MessageBoxes
    ''' and the program's own forms, newest first): each gets the next of objAnswers, which must
    ''' close it; one left over is cancelled. Returns each dialog's message (a MessageBox's text,
    ''' else the form's Text).
    ''' </summary>
    Friend Shared Function AnswerDialogs(ByVal objAction As Action, ByVal ParamArray objAnswers() As Action(Of Form)) As List(Of String)
        Dim objTexts As New List(Of String)
        Dim objSeen As New HashSet(Of Form)
        Dim objIdle As EventHandler =
            Sub(sender, e)
                Dim objOpen As New List(Of Form)(Application.OpenForms.Cast(Of Form))
                objOpen.Reverse()
                For Each frmOpen As Form In objOpen
                    If frmOpen.Modal AndAlso frmOpen.Visible AndAlso objSeen.Add(frmOpen) Then
                        Dim objField = frmOpen.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        objTexts.Add(If(objField Is Nothing, frmOpen.Text, CStr(objField.GetValue(frmOpen))))
                        If objTexts.Count <= objAnswers.Length Then objAnswers(objTexts.Count - 1)(frmOpen) Else frmOpen.DialogResult = DialogResult.Cancel
                        Exit For
                    End If
                Next
            End Sub
        AddHandler Application.Idle, objIdle
        Try
            objAction()
        Finally
            RemoveHandler Application.Idle, objIdle
        End Try
        Return objTexts
    End Function

    ''' <summary>
    ''' An answer for AnswerDialogs that closes the dialog with the given result (a MessageBox's button).
    ''' </summary>
    Friend Shared Function Reply(ByVal eResult As DialogResult) As Action(Of Form)
        Return Sub(frmDialog) frmDialog.DialogResult = eResult
    End Function

    ''' <summary>
    ''' frmFind lists the search types' descriptions and looks the type up again by the text shown.
    ''' </summary>
    <Fact>
    Public Sub FindOffersNameAndAbbreviationAndFindsTheTypeByItsText()
        Dim objDescriptions As New List(Of String)
        For Each objItem In Global.Airstrips.Settings.SearchTypes
            objDescriptions.Add(objItem.Description)
        Next

        Assert.Equal({"Name", "Abbreviation"}, objDescriptions)
        Assert.Equal(Global.Airstrips.SearchTypes.Name, Global.Airstrips.Settings.SearchTypes("Name").Enum)
        Assert.Equal(Global.Airstrips.SearchTypes.Abbreviation, Global.Airstrips.Settings.SearchTypes("abbreviation").Enum)
    End Sub

    ''' <summary>
    ''' Registration dialog: Evaluate lets the program go on (OK) in evaluation mode; closing the
    ''' window cancels, so the program ends.
    ''' </summary>
    <Fact>
    Public Sub RegistrationEvaluateGoesOnAndClosingTheWindowCancels()
        Connect()
        Dim objLicencing As Licencing = AirstripsDatabase.Instance.Licencing

        Dim frmEvaluate As New Global.Airstrips.frmRegistration
        frmEvaluate.Initialize("Airstrips", Global.Airstrips.frmRegistration.RegistrationMode.ProgramRegistration, objLicencing)
        Assert.Equal(DialogResult.OK, ShowDialogAndDo(frmEvaluate, Sub() frmEvaluate.cmdEvaluate.PerformClick()))
        Assert.True(objLicencing.IsEvalutionMode)

        Dim frmClosed As New Global.Airstrips.frmRegistration
        frmClosed.Initialize("Airstrips", Global.Airstrips.frmRegistration.RegistrationMode.ProgramRegistration, objLicencing)
        Assert.Equal(DialogResult.Cancel, ShowDialogAndDo(frmClosed, Sub() frmClosed.Close()))
    End Sub

    ''' <summary>
    ''' Print All: the viewer opens titled "Airstrip" on a data set with one row per saved airstrip,
    ''' holding its name, details, both runways and its diagram as a picture.
    ''' </summary>
    <Fact>
    Public Sub PrintAllShowsOneRowPerSavedAirstrip()
        Connect()
        For Each strName As String In {"Bravo Creek", "Alpha Downs"}
            Dim objAirstrip As Airstrip = AirstripsDatabase.Instance.Airstrips.Add()
            objAirstrip.Name = strName
            objAirstrip.Abbreviation = strName.Substring(0, 3).ToUpper
            objAirstrip.Elevation = 1200
            objAirstrip.Runways(1).Length = 800
            objAirstrip.Save()
        Next

        ' Show is modal: the viewer is read and closed as the dialog it opens.
        Dim frmViewer As Global.Airstrips.frmReportViewer = Nothing
        AnswerDialogs(Sub()
                          Dim objReportViewer As New Global.Airstrips.AirstripReportViewer()
                          objReportViewer.Show()
                      End Sub,
                      Sub(frm)
                          frmViewer = DirectCast(frm, Global.Airstrips.frmReportViewer)
                          frmViewer.Close()
                      End Sub)

        Assert.Equal("Airstrip", frmViewer.Text)
        Dim objTable As DataTable = DirectCast(frmViewer.crvViewer.ReportSource, ReportDocument).DataSource.Tables("Airstrips")
        Assert.Equal(2, objTable.Rows.Count)
        Assert.Equal("Alpha Downs", objTable.Rows(0)("Name"))
        Assert.Equal("ALP", objTable.Rows(0)("Abbreviation"))
        Assert.Equal("1200'", objTable.Rows(0)("Elevation"))
        Assert.Equal(800, objTable.Rows(1)("Runway1Length"))
        Using objImage As Image = Image.FromStream(New MemoryStream(DirectCast(objTable.Rows(1)("Image"), Byte())))
            Assert.True(objImage.Width > 0)
        End Using
    End Sub

End Class
