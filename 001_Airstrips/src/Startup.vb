''' <summary>
''' Starts the program. It picks a data folder from the last command-line argument, or from a "Data"
''' folder beside the executable that is created if needed. It then connects the database, shows the
''' about form as a splash, checks registration and the licensed user count, records a login and
''' runs the main form. Any exception brings up a dialog that can open a mail message with the error
''' details. Finally disconnects the database on every path. A small module adds a helper that
''' removes a string from a list and reports whether it was there.
''' </summary>
Public Class Startup

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main(ByVal strArguments() As String)

        Try

            Dim strDatabasePath As String = String.Empty

            Dim objArguments = New List(Of String)(strArguments)

            ' Only the last argument is used; with arguments "a" and "b" the folder is "b".
            If objArguments.Count > 0 Then 'Last path is what counts
                strDatabasePath = objArguments.Last
            End If

            'If path is not Folder or folder Does Not exist
            If strDatabasePath = String.Empty Then 'No folder specified, use default
                strDatabasePath = IO.Path.Combine(Application.StartupPath, "Data")
                If Not IO.Directory.Exists(strDatabasePath) Then
                    IO.Directory.CreateDirectory(strDatabasePath)
                End If

            ElseIf Not IO.Directory.Exists(strDatabasePath) Then
                ' On a missing folder the fallback is the startup folder itself, not its "Data"
                ' subfolder.
                MessageBox.Show("The program cannot access the folder '" & strDatabasePath & "', the following path will be used instead: '" & Application.StartupPath & "'." & vbNewLine &
                                "Please check that you have the appropriate permissions to the folder and then try again.",
                                "Airstrips", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strDatabasePath = Application.StartupPath
            End If

            ' Connects before anything else; the licensing and login checks below are read through
            ' the same AirstripsDB object.
            AirstripDatabaseWrapper.AirstripsDB.Connect(strDatabasePath, "", "")

            'Show the about form while program loads
            Dim frmAbout As New frmAbout
            frmAbout.Show()
            ' Refresh paints the form right away, because no message loop runs yet while loading
            ' continues.
            frmAbout.Refresh()

            ' If registration is refused or cancelled, nothing more runs and control passes to
            ' Finally.
            If ProgramRegistration() Then

                If AirstripDatabaseWrapper.AirstripsDB.Licencing.IsEvalutionMode Then
                    MessageBox.Show("Welcome to the evalution version of Airstrips. The evalution version includes all of the features of the full version however airstrips cannot be saved permanently to disk.", "Airstrips", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                'Register User Login - This is a bit hackish but will work (for a while at least)
                If AirstripDatabaseWrapper.AirstripsDB.Licencing.IsEvalutionMode OrElse AirstripDatabaseWrapper.AirstripsDB.UserLogins.Count < AirstripDatabaseWrapper.AirstripsDB.Licencing.UserLicences Then
                    AirstripDatabaseWrapper.AirstripsDB.UserLogins.Add()

                    'Open the main form
                    Test()
                    Dim frmAirstrips As New frmMain
                    frmAirstrips.Show()
                    ' The about form is closed once the main form is visible, and Application.Run
                    ' then blocks until the main form closes.
                    frmAbout.Close()
                    Application.Run(frmAirstrips)

                Else 'Cannot register another user
                    UserLoginFailed()

                End If
            End If


        Catch ex As Exception
            ' Runs before Finally, so the database is still connected while the dialog is shown.
            ExceptionHandler(ex)
        Finally
            AirstripDatabaseWrapper.AirstripsDB.Disconnect()
        End Try
    End Sub

    Private Shared Sub ExceptionHandler(ByVal ex As Exception)
        Dim eResult As DialogResult

        eResult = MessageBox.Show("We apologise for the inconvenience, an unexpected error has occured. Would you like to send the error report to Skyline Systems?" & ControlChars.NewLine & "If this error has not occurred before, please provide some information about what you were doing when this error occured.",
            "Airstrips", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If eResult = DialogResult.Yes Then
            Dim strAddress As String

            strAddress = String.Format("mailto:support@skylinesystems.example?subject={0}&body={1}", "Airstrips Error [" + MailToStripInvalidChars(ex.Message) + "]", MailToStripInvalidChars(ex.StackTrace))
            ' A longer address is cut to its first 2000 characters, so a long stack trace loses
            ' its tail.
            strAddress = strAddress.Substring(0, Math.Min(strAddress.Length, 2000)) '2000 chars is the lowest maximum length linked to web browsers

            ' Start a new instance of the email client
            System.Diagnostics.Process.Start(strAddress)
        End If
    End Sub

    Private Shared Function MailToStripInvalidChars(ByVal strSource As String) As String

        ' An ampersand would start a new parameter in a mailto address and cut off the subject or
        ' body, so it is removed.
        Return strSource.Replace("&", String.Empty)
    End Function

    Private Shared Function ProgramRegistration() As Boolean
        ' Already registered programs skip the dialog; otherwise the result depends on the user
        ' closing it with OK.
        If AirstripDatabaseWrapper.AirstripsDB.Licencing.IsRegistered Then
            Return True
        End If
        Dim formRegister As New frmRegistration()
        formRegister.Initialize("Airstrips", frmRegistration.RegistrationMode.ProgramRegistration, AirstripDatabaseWrapper.AirstripsDB.Licencing)
        Return formRegister.ShowDialog() = DialogResult.OK
    End Function

    Private Shared Sub UserLoginFailed()
        Dim strUsers As String = String.Empty

        For Each objUserLogin In AirstripDatabaseWrapper.AirstripsDB.UserLogins
            ' One line per recorded login, with the machine name and the time and date it logged
            ' in.
            strUsers &= objUserLogin.ComputerName & " logged in at " _
            & objUserLogin.DateTime.ToShortTimeString() & " on " _
            & objUserLogin.DateTime.ToLongDateString() & vbNewLine
        Next

        MessageBox.Show("There are currently " & AirstripDatabaseWrapper.AirstripsDB.UserLogins.Count & " user(s) logged into Airstrips on the following machines: " _
        & vbNewLine & vbNewLine & _
        strUsers & "" & vbNewLine & _
        "Currently you only have " & AirstripDatabaseWrapper.AirstripsDB.Licencing.UserLicences & " user licence(s) for running Airstrips." & vbNewLine & _
        "Please contact Skyline Systems to purchase additional user licences or close the program on one of the machines listed above. If a user is not logged in but is listed above, log into Airstrips on the machine mentioned, log out and then try logging in again on this machine." & vbNewLine & vbNewLine & _
        "Email: info@skylinesystems.example" & vbNewLine & _
        "Mobile: 0400 000 000", "Airstrips", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Shared Sub Test()

    End Sub


End Class

''' <summary>
''' TryRemove has no Extension attribute, so it is called as an ordinary module function with the
''' list as its first argument.
''' </summary>
Public Module ListExtensionMethod

    ''' <summary>
    ''' Tries to remove an item and reports success or failure.
    ''' </summary>
    Public Function TryRemove(ByVal list As List(Of String), ByVal item As String) As Boolean
        ' Remove deletes only the first match; for {"a","b","a"} removing "a" returns True and
        ' leaves {"b","a"}.
        If list.Contains(item) Then
            list.Remove(item)
            Return True
        Else
            Return False
        End If
    End Function

End Module
