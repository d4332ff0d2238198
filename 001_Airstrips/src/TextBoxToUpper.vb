' Upper-cases letters as they are typed into a text box by rewriting the KeyPress character. Add
' attaches a handler-held instance.
Imports System.Windows.Forms

Friend Class TextBoxToUpper

	Public Shared Sub Add(ByVal txtBox As TextBox)
		Dim objTextBoxToUpper As TextBoxToUpper
		objTextBoxToUpper = New TextBoxToUpper(txtBox)
		objTextBoxToUpper = Nothing
	End Sub

	Private Sub New(ByVal txtBox As TextBox)
		AddHandler txtBox.KeyPress, AddressOf OnKeyPress
	End Sub

	Private Sub OnKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		If (Char.IsLetter(e.KeyChar)) Then e.KeyChar = Char.ToUpper(e.KeyChar)
	End Sub

End Class
