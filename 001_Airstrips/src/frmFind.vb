''' <summary>
''' Modal dialog that finds airstrips by name or abbreviation and returns the one the user picks. On
''' load it restores saved size and list columns and fills the search-type combo. Search runs the
''' chosen database query and lists the results: with exactly one match it opens that airstrip at
''' once, and with several it waits for a double-click, Enter or the Open button. AirstripOpen
''' stores the airstrip and sets DialogResult to OK, which closes the form, so the caller should
''' read SelectedAirstrip only after an OK result.
''' </summary>
Public Class frmFind
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Stays Nothing until AirstripOpen runs, so after Cancel it holds no airstrip.
    ''' </summary>
    Public ReadOnly Property SelectedAirstrip() As AirstripsDB.Airstrip
        Get
            Return pobjSelectedAirstrip
        End Get
    End Property


#End Region

#Region " Form "

    Private pobjFormRestore As FormRestore

    Private pobjColumnsRestore As ColumnsRestore

#Region " Form Load "

    Private Sub frmAirstripOpen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load the form state from the Registry
        pobjFormRestore = Settings.Registry.FormRestore(Me, FormRestore.Type.Size)

        pobjColumnsRestore = Settings.Registry.ColumnsRestore(Me, lvwAirstips)

        ' Combo entries are the descriptions, and Search maps the displayed text back to its enum
        ' through Settings.SearchTypes.Item.
        For Each objDescription As Generic.EnumDescriptions(Of SearchTypes).ItemClass(Of SearchTypes) In Settings.SearchTypes
            cmbSearchTypes.Items.Add(objDescription.Description)
        Next

        ' Needs at least one search type, since index 0 on an empty combo throws.
        cmbSearchTypes.SelectedIndex = 0
        btnOpen.Focus()
        txtSearch.Focus()
    End Sub

#End Region

#End Region

    Private pobjSelectedAirstrip As AirstripsDB.Airstrip

#Region " Search Airstrip(s) "

#Region " Button Press "

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Search()
    End Sub

#End Region

    Private Sub Search()
        Cursor.Current = Cursors.WaitCursor

        Dim objAirstrips() As AirstripsDB.Airstrip

        ' Chooses the query from the combo's current text; a type with no Case here throws
        ' NotSupportedException.
        Select Case Settings.SearchTypes.Item(cmbSearchTypes.Text).Enum
            Case SearchTypes.Name
                objAirstrips = AirstripDatabaseWrapper.AirstripsDB.Airstrips.Search(txtSearch.Text.Trim)

            Case SearchTypes.Abbreviation
                objAirstrips = AirstripDatabaseWrapper.AirstripsDB.Airstrips.SearchByAbbreviaiton(txtSearch.Text.Trim)

            Case Else
                Throw New NotSupportedException

        End Select

        ' Clearing first means each search replaces the earlier results instead of adding to them.
        lvwAirstips.Items.Clear()

        Dim objListItem As ListViewItem

        For Each objAirstrip As AirstripsDB.Airstrip In objAirstrips
            objListItem = lvwAirstips.Items.Add(objAirstrip.Name)

            objListItem.SubItems.Add(objAirstrip.Abbreviation)

            ' Coordinates are shown as plain ToString text in the third and fourth columns.
            objListItem.SubItems.Add(objAirstrip.Location.Latitude.ToString)
            objListItem.SubItems.Add(objAirstrip.Location.Longitude.ToString)

            objListItem = Nothing
        Next

        Cursor.Current = Cursors.Default

        ' Searching "air" with three matches leaves three rows and focuses the list, one match
        ' closes the dialog at once, and none shows a message while the list stays empty.
        If objAirstrips.Length = 0 Then
            MessageBox.Show("An airstrip could not be found matching the search criteria.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf objAirstrips.Length = 1 Then
            AirstripOpen(objAirstrips(0))
        Else
            ' Multiple to choose from.  Give the user a chance to select the correct one.
            lvwAirstips.Focus()
        End If
    End Sub

    Private Sub lvwAirstips_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwAirstips.DoubleClick
        AirstripOpen()
    End Sub

#End Region

#Region " Open Airstrip (Button Press) "

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        AirstripOpen()
    End Sub

#End Region

#Region " Open Airstrips "

    Private Sub AirstripOpen()
        If lvwAirstips.SelectedItems.Count > 0 Then
            ' Looks the airstrip up again by the first column's text, the name, so Airstrips.Item
            ' must accept a name; with several rows selected only the first is used.
            AirstripOpen(AirstripDatabaseWrapper.AirstripsDB.Airstrips.Item(lvwAirstips.SelectedItems(0).Text))
        Else
            MessageBox.Show("Please select an airstrip to open and then try again.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub AirstripOpen(ByVal objAirstrip As AirstripsDB.Airstrip)
        ' Stored before DialogResult changes, so the value is set by the time the form closes.
        pobjSelectedAirstrip = objAirstrip

        ' Change DialogResult, which closes the form as well
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

#End Region

#Region " Cancel (Button Press) "

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

#Region " Airstrip Listview "

#Region " Keypress "

    Private Sub lvwAirstips_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lvwAirstips.KeyPress
        ' Enter in the list opens the selected row; with nothing selected the user gets a prompt
        ' instead.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            AirstripOpen()
        End If
    End Sub

#End Region

#End Region

#Region " Search Textbox "

#Region " Keypress "

    Private Sub txtSearch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.GotFocus
        ' The tip names the current search type, so it changes with the combo, and lasts 10000 ms
        ' unless focus loss or typing hides it sooner.
        With ttOpen
            .ToolTipIcon = ToolTipIcon.Info
            .ToolTipTitle = "Searching"
            .Show("Searches for any part that matches the airstrip's " & cmbSearchTypes.Text.ToLower & "." & vbCrLf & "If only one airstrip is found matching, the airstrip is automatically opened.", _
                txtSearch, txtSearch.Location, 10000)
        End With
    End Sub

    Private Sub txtSearch_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.LostFocus
        ttOpen.Hide(txtSearch)
    End Sub

    Private Sub txtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearch.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            Search()
        End If
    End Sub

    ''' <summary>
    ''' Any edit hides the tip, so it does not cover the text while the user types.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ttOpen.Hide(txtSearch)
    End Sub

    Private Sub cmbSearchTypes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbSearchTypes.KeyPress
        ' Enter in the combo runs the search too, so changing the type and pressing Enter searches
        ' again.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            Search()
        End If
    End Sub

#End Region

#End Region


End Class
