Imports System.Windows.Forms
Imports System.Globalization
Imports System.Threading

Friend Class TextBoxNumericInput
	Private pbAllowNegativeInput, pbAllowDecimalInput As Boolean
	Private Shared pschNegativeSign, pschNumberDecimalSeparator As Char

	''' <summary>
	''' The separator and sign come from the culture of the thread that first uses this class,
	''' and only their first characters are used. Later culture changes are not seen.
	''' </summary>
	Shared Sub New()
		Dim NumberFormat As NumberFormatInfo

		'Get current thread culture settings for numbers
		NumberFormat = Thread.CurrentThread.CurrentCulture.NumberFormat

		pschNumberDecimalSeparator = NumberFormat.NumberDecimalSeparator(0)
		pschNegativeSign = NumberFormat.NegativeSign(0)

		NumberFormat = Nothing
	End Sub

	''' <summary>
	''' The handler added to the text box keeps this instance alive.
	''' </summary>
	Public Sub New(ByVal objTextbox As System.Windows.Forms.TextBox, Optional ByVal bAllowNegativeInput As Boolean = False, Optional ByVal bAllowDecimalInput As Boolean = False)
		Add(objTextbox)
		pbAllowNegativeInput = bAllowNegativeInput
		pbAllowDecimalInput = bAllowDecimalInput
	End Sub

#Region "add"

	Private Sub Add(ByVal objTextBox As TextBox)
		AddHandler objTextBox.KeyPress, AddressOf txtBox_KeyPress
	End Sub

#End Region

#Region "keypress"

	Private Sub txtBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		Dim objTextBox As TextBox
		Dim strText As String

		' When negatives are not allowed, the sign goes to the last branch and is rejected.
		' When they are allowed, it is accepted only if none is present and the caret is at
		' position 0: "12" becomes "-12".
		If (pbAllowNegativeInput) AndAlso (e.KeyChar = pschNegativeSign) Then
			'Negative sign is OK
			objTextBox = CType(sender, TextBox)
			strText = objTextBox.Text

			'Minus sign may only be first character in the textbox
			If (strText.IndexOf(pschNegativeSign) = -1) Then
				'Limit to where the selection starts
				If (objTextBox.SelectionStart > 0) Then e.Handled = True
			Else
				'Only one minux sign allowed
				e.Handled = True
			End If
		ElseIf (e.KeyChar = pschNumberDecimalSeparator) Then
			' Rejected unless decimal input was allowed, and then only once.
			e.Handled = Not pbAllowDecimalInput OrElse CType(sender, TextBox).Text.IndexOf(pschNumberDecimalSeparator) <> -1
		Else
			'Numbers and the backspace key are OK (the delete key raises no KeyPress)
			e.Handled = Not (Char.IsDigit(e.KeyChar) Or (e.KeyChar = Convert.ToChar(Keys.Back)))
		End If
	End Sub

#End Region

End Class
