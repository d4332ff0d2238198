Imports System.IO
Imports AirstripsDB
Imports Airstrips

''' <summary>
''' Jobs 1-8 and 15 driven through Startup.Main and frmMain as the program joins them; their modal
''' dialogs (frmFind at Shown, message boxes, save prompts) are answered by AnswerDialogs.
''' </summary>
Partial Public Class AirstripsTests

    Private Const pcstrSavePrompt As String = "Do you want to save changes before continuing?"

    ''' <summary>
    ''' Saves an airstrip straight through the data layer (not in evaluation mode).
    ''' </summary>
    Private Shared Sub AirstripAdd(ByVal strName As String, ByVal strAbbreviation As String)
        Dim objAirstrip As Airstrip = AirstripsDatabase.Instance.Airstrips.Add()
        objAirstrip.Name = strName
        objAirstrip.Abbreviation = strAbbreviation
        objAirstrip.Save()
    End Sub

    ''' <summary>
    ''' Shows a new frmMain modally: frmFind opens at Shown and gets objFind, frmMain itself gets
    ''' objMain, then any dialogs objMain opens get objAnswers in turn. Returns every dialog's text.
    ''' </summary>
    Friend Shared Function MainRun(ByVal objFind As Action(Of Form), ByVal objMain As Action(Of frmMain), ByVal ParamArray objAnswers() As Action(Of Form)) As List(Of String)
        Using frm As New frmMain
            Dim objAll As New List(Of Action(Of Form)) From {objFind, Sub(f) objMain(DirectCast(f, frmMain))}
            objAll.AddRange(objAnswers)
            Return AnswerDialogs(Sub() frm.ShowDialog(), objAll.ToArray)
        End Using
    End Function

    ''' <summary>
    ''' Searches in frmFind by the search type shown (Name or Abbreviation) and clicks Find.
    ''' </summary>
    Private Shared Sub FindSearch(ByVal frm As Form, ByVal strType As String, ByVal strText As String)
        Dim frmSearch As frmFind = DirectCast(frm, frmFind)
        frmSearch.cmbSearchTypes.SelectedItem = strType
        frmSearch.txtSearch.Text = strText
        frmSearch.btnFind.PerformClick()
    End Sub

    Private Shared ReadOnly psobjFindCancel As Action(Of Form) = Sub(f) DirectCast(f, frmFind).btnCancel.PerformClick()

    ''' <summary>
    ''' Lets frmMain's refresh timer run until the title shows strTitle; returns the title.
    ''' </summary>
    Private Shared Function TitleWait(ByVal frm As frmMain, ByVal strTitle As String) As String
        WaitUntil(Function() frm.Text = strTitle)
        Return frm.Text
    End Function

    ''' <summary>
    ''' Job 1: the last argument is the data folder (the database is created there); a folder that
    ''' does not exist is warned of and the program's own folder used instead. Job 2: Cancel in the
    ''' registration dialog ends the program.
    ''' </summary>
    <Fact>
    Public Sub StartUsesTheLastArgumentWarnsOfAMissingFolderAndRegistrationCancelEnds()
        Directory.CreateDirectory(pstrFolder)
        Dim objCancel As Action(Of Form) = Sub(f) DirectCast(f, frmRegistration).cmdCancel.PerformClick()
        Dim strStartupDatabase As String = Path.Combine(Application.StartupPath, "Airstrips.mdb")
        Dim bStartupDatabaseExisted As Boolean = File.Exists(strStartupDatabase)
        Dim strMissing As String = Path.Combine(pstrFolder, "missing")
        Try
            Assert.Equal({"Airstrips Registration"}, AnswerDialogs(Sub() Startup.Main({strMissing, pstrFolder}), objCancel))
            Assert.True(File.Exists(Path.Combine(pstrFolder, "Airstrips.mdb")))

            Dim objTexts As List(Of String) = AnswerDialogs(Sub() Startup.Main({strMissing}), Reply(DialogResult.OK), objCancel)
            Assert.Equal(2, objTexts.Count)
            Assert.Contains("cannot access the folder '" & strMissing & "'", objTexts(0))
            Assert.Contains("'" & Application.StartupPath & "'", objTexts(0))
            Assert.Equal("Airstrips Registration", objTexts(1))
            Assert.False(Directory.Exists(strMissing))
            Assert.True(File.Exists(strStartupDatabase))
        Finally
            If Not bStartupDatabaseExisted AndAlso File.Exists(strStartupDatabase) Then File.Delete(strStartupDatabase)
            For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
                If TypeOf frmOpen Is frmAbout Then frmOpen.Dispose()
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Job 2: Register with a malformed code is refused with a message and the dialog stays open.
    ''' </summary>
    <Fact>
    Public Sub RegistrationRefusesAMalformedCodeAndStaysOpen()
        Connect()
        Dim frm As New frmRegistration
        frm.Initialize("Airstrips", frmRegistration.RegistrationMode.ProgramRegistration, AirstripsDatabase.Instance.Licencing)
        Dim eResult As DialogResult
        Dim objTexts As List(Of String) = AnswerDialogs(
            Sub() eResult = frm.ShowDialog(),
            Sub(f)
                frm.txtRegistration0.Text = "ABCD"
                frm.cmdRegister.PerformClick()
                Assert.Equal(DialogResult.None, frm.DialogResult)
                frm.cmdCancel.PerformClick()
            End Sub,
            Reply(DialogResult.OK))
        Assert.Equal(DialogResult.Cancel, eResult)
        Assert.StartsWith("The registration code has been entered incorrectly", objTexts(1))
        Assert.False(AirstripsDatabase.Instance.Licencing.IsRegistered)
    End Sub

    ''' <summary>
    ''' Job 3: Help > Activate Computer Licences opens the activation dialog, which refuses a
    ''' malformed code; with more logins than licences the seat check lists each machine.
    ''' </summary>
    <Fact>
    Public Sub ActivateLicencesRefusesAMalformedCodeAndTheSeatCheckListsMachines()
        Connect()
        Dim objTexts As List(Of String) = MainRun(psobjFindCancel,
            Sub(frm)
                frm.mnuActivateComputerLicences.PerformClick()
                frm.Close()
            End Sub,
            Sub(f)
                Dim frmActivate As frmRegistration = DirectCast(f, frmRegistration)
                Assert.Equal("Activate", frmActivate.cmdRegister.Text)
                Assert.False(frmActivate.cmdEvaluate.Visible)
                frmActivate.txtRegistration0.Text = "WXYZ"
                frmActivate.cmdRegister.PerformClick()
                frmActivate.cmdCancel.PerformClick()
            End Sub,
            Reply(DialogResult.OK))
        Assert.Equal("Airstrips Licences", objTexts(2))
        Assert.StartsWith("The registration code has been entered incorrectly", objTexts(3))
        Assert.Equal(0, AirstripsDatabase.Instance.Licencing.UserLicences)

        AirstripsDatabase.Instance.UserLogins.Add()
        Dim objLoginFailed = GetType(Startup).GetMethod("UserLoginFailed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        objTexts = AnswerDialogs(Sub() objLoginFailed.Invoke(Nothing, Nothing), Reply(DialogResult.OK))
        Assert.Contains("There are currently 1 user(s)", objTexts(0))
        Assert.Contains(Net.Dns.GetHostName & " logged in at ", objTexts(0))
        Assert.Contains("only have 0 user licence(s)", objTexts(0))
    End Sub

    ''' <summary>
    ''' Job 4: File > New and the toolbar's New ask to save unsaved edits; Cancel keeps them, No
    ''' discards them for a new blank airstrip.
    ''' </summary>
    <Fact>
    Public Sub NewAsksToSaveUnsavedEditsCancelKeepsNoDiscards()
        Connect()
        Dim strAfterCancel As String = Nothing, strAfterNo As String = Nothing
        Dim objTexts As List(Of String) = MainRun(psobjFindCancel,
            Sub(frm)
                frm.txtName.Text = "Echo Field"
                frm.mnuNew.PerformClick()
                strAfterCancel = frm.txtName.Text
                frm.btnNew.PerformClick()
                strAfterNo = frm.txtName.Text
                frm.Close()
            End Sub,
            Reply(DialogResult.Cancel), Reply(DialogResult.No))
        Assert.Equal({"Find", "Airstrips", pcstrSavePrompt, pcstrSavePrompt}, objTexts.Select(Function(s) If(s.StartsWith("Airstrips"), "Airstrips", s)).ToArray)
        Assert.Equal("Echo Field", strAfterCancel)
        Assert.Equal("", strAfterNo)
        Assert.False(AirstripsDatabase.Instance.Airstrips.Exists("Echo Field"))
    End Sub

    ''' <summary>
    ''' Jobs 5 and 6: edits reach the airstrip and the title shows its name and * while unsaved;
    ''' Save refuses an empty name and a name another airstrip holds, warns of an abbreviation
    ''' already used, then writes every field.
    ''' </summary>
    <Fact>
    Public Sub EditShowsTitleAndSaveRefusesEmptyOrTakenNameAndWarnsOfTakenAbbreviation()
        Connect()
        AirstripAdd("Alpha Downs", "ALD")
        Dim objTitles As New List(Of String)
        Dim objTexts As List(Of String) = MainRun(psobjFindCancel,
            Sub(frm)
                frm.txtName.Text = "Alpha Downs"
                objTitles.Add(TitleWait(frm, "Airstrips - Alpha Downs*"))
                frm.mnuSave.PerformClick()
                frm.txtName.Text = ""
                objTitles.Add(TitleWait(frm, "Airstrips*"))
                frm.btnSave.PerformClick()
                frm.txtName.Text = "Charlie Plains"
                frm.txtAbbreviation.Text = "ALD"
                frm.cmbCategory.Text = "Private"
                frm.txtWACName.Text = "Brisbane"
                frm.txtLastInspectionBy.Text = "Joe"
                frm.txtElevation.Text = "1200"
                frm.txtRunway0Length.Text = "800"
                frm.txtRunway1Width.Text = "30"
                frm.txtRunway0Slope.Text = "1%"
                frm.chkFuel.Checked = True
                frm.txtContactName.Text = "Ann"
                frm.txtOwnerPhone.Text = "0712345678"
                frm.txtReferenceDistance.Text = "12"
                frm.txtComments.Text = "Soft after rain"
                ' An inspection date cleared with Delete.
                frm.dtpLastInspectionDate.Value = New Date(2008, 5, 12)
                GetType(DateTimePicker).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.dtpLastInspectionDate, {New KeyEventArgs(Keys.Delete)})
                objTitles.Add(TitleWait(frm, "Airstrips - Charlie Plains*"))
                frm.btnSave.PerformClick()
                objTitles.Add(TitleWait(frm, "Airstrips - Charlie Plains"))
                frm.Close()
            End Sub,
            Reply(DialogResult.OK), Reply(DialogResult.OK), Reply(DialogResult.OK))
        Assert.Equal({"Airstrips - Alpha Downs*", "Airstrips*", "Airstrips - Charlie Plains*", "Airstrips - Charlie Plains"}, objTitles)
        Assert.Equal(5, objTexts.Count)
        Assert.StartsWith("An airstrip with the name 'Alpha Downs' already exists.", objTexts(2))
        Assert.StartsWith("Please enter a name for the airstrip", objTexts(3))
        Assert.StartsWith("Warning: The abbreviation 'ALD' already exists", objTexts(4))

        Dim objSaved As Airstrip = AirstripsDatabase.Instance.Airstrips("Charlie Plains")
        Assert.Equal({"ALD", "Private", "Brisbane", "Joe", "1%", "Ann", "0712345678", "Soft after rain"},
                     {objSaved.Abbreviation, objSaved.Category, objSaved.WorldAeronauticalChartName, objSaved.LastInspectionBy, objSaved.Runways(0).Slope, objSaved.Contact.Name, objSaved.Owner.PhoneNumber, objSaved.Comments})
        Assert.Equal({1200, 800, 30, 12}, {CInt(objSaved.Elevation), CInt(objSaved.Runways(0).Length), CInt(objSaved.Runways(1).Width), CInt(objSaved.Reference.Distance)})
        Assert.True(objSaved.Fuel)
        Assert.False(objSaved.LastInspectionDateIsSet)
        Assert.Equal(2, AirstripsDatabase.Instance.Airstrips.Count)
    End Sub

    ''' <summary>
    ''' Job 7: Find at start opens the only match of any part of a name; the toolbar's Find lists
    ''' several abbreviation matches, sortable by a column, to open one; none found says so.
    ''' </summary>
    <Fact>
    Public Sub FindOpensTheOnlyMatchListsSeveralSortablyAndSaysWhenNoneMatch()
        Connect()
        AirstripAdd("Alpha Downs", "ALD")
        AirstripAdd("Alpine Flat", "ALF")
        AirstripAdd("Bravo Creek", "BRC")
        Dim objNames As New List(Of String)
        Dim objSorted As New List(Of String)
        Dim objTexts As List(Of String) = MainRun(
            Sub(f) FindSearch(f, "Name", "PHA D"),
            Sub(frm)
                objNames.Add(frm.txtName.Text)
                frm.mnuFind.PerformClick()
                objNames.Add(frm.txtName.Text)
                frm.btnOpen.PerformClick()
                objNames.Add(frm.txtName.Text)
                frm.Close()
            End Sub,
            Sub(f)
                FindSearch(f, "Abbreviation", "al")
                Dim lvw As Global.Airstrips.ListView = DirectCast(f, frmFind).lvwAirstips
                Dim objColumnClick = GetType(Windows.Forms.ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                For Each intColumn As Integer In {1, 1}
                    objColumnClick.Invoke(lvw, {New ColumnClickEventArgs(intColumn)})
                    objSorted.Add(String.Join(",", lvw.Items.Cast(Of ListViewItem).Select(Function(o) o.SubItems(1).Text)))
                Next
                lvw.Items(0).Selected = True
                DirectCast(f, frmFind).btnOpen.PerformClick()
            End Sub,
            Sub(f)
                FindSearch(f, "Name", "zzz")
                psobjFindCancel(f)
            End Sub,
            Reply(DialogResult.OK))
        Assert.Equal({"Alpha Downs", "Alpine Flat", "Alpine Flat"}, objNames)
        Assert.Equal({"ALD,ALF", "ALF,ALD"}, objSorted)
        Assert.Equal("An airstrip could not be found matching the search criteria.", objTexts(4))
        Assert.Equal(5, objTexts.Count)
    End Sub

    ''' <summary>
    ''' Job 8: File > Delete asks first; No keeps the airstrip, Yes deletes it and shows a new one.
    ''' </summary>
    <Fact>
    Public Sub DeleteAsksFirstThenRemovesTheAirstripShown()
        Connect()
        AirstripAdd("Alpha Downs", "ALD")
        Dim objExists As New List(Of Boolean)
        Dim strAfter As String = Nothing
        Dim objTexts As List(Of String) = MainRun(
            Sub(f) FindSearch(f, "Abbreviation", "ald"),
            Sub(frm)
                frm.mnuAirstripDelete.PerformClick()
                objExists.Add(AirstripsDatabase.Instance.Airstrips.Exists("Alpha Downs"))
                frm.mnuAirstripDelete.PerformClick()
                objExists.Add(AirstripsDatabase.Instance.Airstrips.Exists("Alpha Downs"))
                strAfter = frm.txtName.Text
                frm.Close()
            End Sub,
            Reply(DialogResult.No), Reply(DialogResult.Yes))
        Assert.Equal("Are you sure you want to delete the airstrip?", objTexts(2))
        Assert.Equal({True, False}, objExists)
        Assert.Equal("", strAfter)
    End Sub

    ''' <summary>
    ''' Job 15: File > Exit and closing the window ask to save: Cancel stays open, Yes saves and
    ''' closes, No closes without saving.
    ''' </summary>
    <Fact>
    Public Sub ExitAndClosingAskToSaveCancelStaysYesSavesNoDiscards()
        Connect()
        Dim bVisibleAfterCancel As Boolean
        Dim objTexts As List(Of String) = MainRun(psobjFindCancel,
            Sub(frm)
                frm.txtName.Text = "Foxtrot"
                frm.mnuExit.PerformClick()
                bVisibleAfterCancel = frm.Visible
                frm.mnuExit.PerformClick()
            End Sub,
            Reply(DialogResult.Cancel), Reply(DialogResult.Yes))
        Assert.True(bVisibleAfterCancel)
        Assert.Equal({pcstrSavePrompt, pcstrSavePrompt}, objTexts.Skip(2))
        Assert.True(AirstripsDatabase.Instance.Airstrips.Exists("Foxtrot"))

        objTexts = MainRun(psobjFindCancel,
            Sub(frm)
                frm.txtName.Text = "Golf"
                frm.Close()
            End Sub,
            Reply(DialogResult.No))
        Assert.Equal({pcstrSavePrompt}, objTexts.Skip(2))
        Assert.False(AirstripsDatabase.Instance.Airstrips.Exists("Golf"))
    End Sub

End Class
