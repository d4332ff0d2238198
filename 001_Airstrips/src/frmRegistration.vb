Option Strict On
Option Explicit On

Imports AirstripsDB
Friend Class frmRegistration
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Five boxes of 4 characters give the 20-character code, matching each box's MaxLength of 4.
    ''' Changing this alone breaks the setter, which assumes five chunks.
    ''' </summary>
    Private Const pcintRegistrationChunkSize As Short = 4 'number of characters in each part of the registration code

    ''' <summary>
    ''' ProgramRegistration is 0 and PurchasedUserLicences is 1, which is how the mode field's
    ''' comment refers to them.
    ''' </summary>
    Enum RegistrationMode
        ProgramRegistration
        PurchasedUserLicences
    End Enum

    'description:   registration mode 0 prompts for product registration, mode 1 prompts for additional user licences
    Private peMode As RegistrationMode
    'description:   name of program to be registered
    Private pstrProgramName As String
    'description:   contains reference to licencing module
    Private pobjLicencing As LicencingBase

    'purpose:       initializes form with licencing details
    Friend Sub Initialize(ByVal strProgramName As String, ByVal eMode As RegistrationMode, ByVal objLicencing As LicencingBase)
        pstrProgramName = strProgramName
        'set mode
        peMode = eMode
        ' Initialize must run before the form is used, since every button handler and
        ' UseEvalutionMode dereference pobjLicencing and it is only set here.
        pobjLicencing = objLicencing
        Select Case peMode
            Case RegistrationMode.ProgramRegistration
                Me.Text = strProgramName + " Registration"
                lblTitle.Text = "Registration"
                lblWelcome.Text = "Welcome to the " + strProgramName + " registration screen." + " Please enter or paste the registration code you received from Skyline Licensing after purchasing the software into the fields below and then select Register to start using the software. To evaluate the program before purchasing click the Evaluate button below."
            Case RegistrationMode.PurchasedUserLicences
                Me.Text = strProgramName + " Licences"
                lblTitle.Text = "Licences"
                lblWelcome.Text = "Welcome to the " + strProgramName + " user licences activation screen." + " Please enter or paste the activation code you received from Skyline Licensing and then select Activate to active the additional user licences."
                'adjust buttons
                cmdRegister.Left = cmdEvaluate.Left
                cmdRegister.Text = "Activate"
                cmdEvaluate.Visible = False
        End Select
    End Sub

    'purpose:       Access to if evaluation mode is to be used.
    Public ReadOnly Property UseEvalutionMode() As Boolean
        Get
            UseEvalutionMode = pobjLicencing.IsEvalutionMode
        End Get
    End Property

    'purpose:       cancel registration
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    'purpose:       process evaluation
    Private Sub cmdEvaluate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEvaluate.Click
        'indicate user wants to use evalution mode
        pobjLicencing.Evaluate()
        'show green light
        DialogResult = System.Windows.Forms.DialogResult.OK
        'close form
    End Sub

    'purpose:       paste registration code from clipboard
    Private Sub cmdPasteCode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPasteCode.Click
        Dim strClipboardContents As String 'contents of clipboard

        With My.Computer.Clipboard
            'look for registration code in clipboard
            If .ContainsText = True Then
                'get contents of clipboard and reformat to match registration code
                strClipboardContents = .GetText
                ' Only spaces and CRLF pairs are stripped; a lone line feed or a tab stays in and
                ' goes to the validity check as typed.
                strClipboardContents = strClipboardContents.Replace(" ", String.Empty)
                strClipboardContents = strClipboardContents.Replace(vbCrLf, String.Empty)
                ' The check runs before the RegistrationCode setter, which throws on text shorter
                ' than 20 characters.
                If pobjLicencing.RegistrationCodeIsValid(strClipboardContents) = True Then
                    RegistrationCode = strClipboardContents
                Else
                    MessageBox.Show("The registration code from the clipboard is not valid. Please re-copy the registration code and then try again.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                MessageBox.Show("The clipboard does not contain a registration code that can be copied. Please copy the registration code and then try again.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End With
    End Sub

    'purpose:       process registration
    Private Sub cmdRegister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegister.Click
        Dim blnWorkComplete As Boolean 'identifies if registration process was successful
        Dim strRegistrationCode As String 'contains cleaned up registration code from user

        'get registration code
        strRegistrationCode = RegistrationCode
        ' A code that fails the check leaves DialogResult unset, so the dialog stays open for
        ' another try.
        If pobjLicencing.RegistrationCodeIsValid(strRegistrationCode) Then
            'registration code is entered correctly
            Select Case peMode
                Case RegistrationMode.ProgramRegistration
                    'process program registration
                    Try
                        ' Any exception from Register is swallowed and reported below as an
                        ' expired or wrong code.
                        pobjLicencing.Register(strRegistrationCode)
                        'indicate registration process was successful
                        blnWorkComplete = True
                    Catch excError As Exception
                        'do nothing registration code has errors in it.
                    End Try
                Case RegistrationMode.PurchasedUserLicences
                    'process user licence activation
                    Try
                        pobjLicencing.UserLicencesPurchased(strRegistrationCode)
                        'indicate registration process was successful
                        blnWorkComplete = True
                    Catch excError As Exception
                        'do nothing registration code has errors in it.
                    End Try
            End Select
            If blnWorkComplete Then
                Select Case peMode
                    Case RegistrationMode.ProgramRegistration
                        MessageBox.Show(pstrProgramName + " has been successfully registered.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Case RegistrationMode.PurchasedUserLicences
                        ' UserLicences is read after activation, so the count shown is the one the
                        ' licencing object holds after it.
                        MessageBox.Show(pstrProgramName + " licence activation was completed successfully. " + CStr(pobjLicencing.UserLicences) + " user licences have been activated.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End Select
                'show green light
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                'close form
            Else
                MessageBox.Show("The registration code has expired or an incorrect registration code has been entered. " + vbCrLf + "If you require a new registration code please contact Skyline Licensing on 0400 000 000 or via email info@skylinelicensing.example", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Unlike a malformed code, a failed registration or activation closes the dialog
                ' with Cancel.
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            End If
        Else
            'registration code has been entered incorrectly
            MessageBox.Show("The registration code has been entered incorrectly, please check the registration code and try again.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    'purpose:       access to registration code stored in form
    Private Property RegistrationCode() As String
        Get
            'piece together complete registration code from form
            RegistrationCode = txtRegistration0.Text + txtRegistration1.Text + txtRegistration2.Text + txtRegistration3.Text + txtRegistration4.Text
        End Get
        Set(ByVal Value As String)
            'put registration code into form controls
            txtRegistration0.Text = Value.Substring(0, pcintRegistrationChunkSize)
            ' Each Substring needs at least 20 characters or it throws
            ' ArgumentOutOfRangeException; characters past the twentieth are dropped.
            txtRegistration1.Text = Value.Substring(pcintRegistrationChunkSize, pcintRegistrationChunkSize)
            txtRegistration2.Text = Value.Substring(2 * pcintRegistrationChunkSize, pcintRegistrationChunkSize)
            txtRegistration3.Text = Value.Substring(3 * pcintRegistrationChunkSize, pcintRegistrationChunkSize)
            txtRegistration4.Text = Value.Substring(4 * pcintRegistrationChunkSize, pcintRegistrationChunkSize)
        End Set
    End Property

    'purpose:   responds to form close event and processes close logic
    Private Sub frmRegistration_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' UserClosing covers the X button and Alt+F4, so closing the window counts as cancelling
        ' rather than evaluating. Mono also reports a close by a button's DialogResult as
        ' UserClosing, so a result already set is kept.
        If eventArgs.CloseReason = CloseReason.UserClosing AndAlso DialogResult = System.Windows.Forms.DialogResult.None Then
            'X button used to close form, indicate that the user doesn't want to evaluate and wants to cancel
            'and close the application
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            'form is closed automatically
        End If
    End Sub

    'purpose:       query registration code characters entered by user
    Private Sub txtRegistration_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRegistration0.KeyPress, txtRegistration1.KeyPress, txtRegistration2.KeyPress, txtRegistration3.KeyPress, txtRegistration4.KeyPress
        Dim blnEditKey As Boolean 'identifies if character entered is a edit key
        Dim txtThis As TextBox 'reference to textbox
        With eventArgs
            'allow backspace and escape keys
            blnEditKey = (.KeyChar = System.Convert.ToChar(Keys.Escape) Or .KeyChar = System.Convert.ToChar(Keys.Back)) = True
            'convert cases
            .KeyChar = System.Char.ToUpper(.KeyChar)
            ' The key is uppercased first, so lowercase letters pass this check and are inserted
            ' uppercase. Escape and backspace are exempt so editing still works.
            If (.KeyChar < "A"c Or .KeyChar > "Z"c) And (blnEditKey = False) Then
                'extended ascii and numbers
                MessageBox.Show("An invalid character was entered, only alpha characters can be entered. Please try again.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Handled discards the character, and it also stops the jump to the next box
                ' below.
                .Handled = True
            End If
            txtThis = CType(eventSender, TextBox)
            ' With 3 characters already in the box and the caret at the end, this key fills the
            ' box to its MaxLength of 4, so focus moves to the next box. After the last box, focus
            ' moves to Register.
            If .Handled = False And blnEditKey = False AndAlso (txtThis.Text.Length >= 3 And txtThis.SelectionStart >= 3) Then
                'looks like they are keying in the maximum number of characters allowed, so jump to next field
                If txtThis Is txtRegistration0 Then
                    txtRegistration1.Focus()
                ElseIf txtThis Is txtRegistration1 Then
                    txtRegistration2.Focus()
                ElseIf txtThis Is txtRegistration2 Then
                    txtRegistration3.Focus()
                ElseIf txtThis Is txtRegistration3 Then
                    txtRegistration4.Focus()
                ElseIf txtThis Is txtRegistration4 Then
                    cmdRegister.Focus()
                End If
            End If
        End With
    End Sub
End Class
