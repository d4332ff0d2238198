' Makes text boxes and combo boxes select all their text on focus, including focus from a mouse
' click. AddChildrenOf walks a control tree recursively, and each Add call wires handlers through
' a new instance per control. The instance's flag ties GotFocus to the next MouseUp, which selects
' all again and then clears the flag. Only the click that brought focus re-selects, so later
' clicks can still place the caret.
Imports System.Windows.Forms

Friend Class SelectTextOnFocus
	Private pbReceivedFocus As Boolean = False

	Public Shared Sub AddChildrenOf(ByVal cntParent As Control)
		ControlsAdd(cntParent)
	End Sub

	Public Shared Sub Add(ByVal txtBox As TextBox)
		Dim objSelector As SelectTextOnFocus

		objSelector = New SelectTextOnFocus(txtBox)
		' The control's event delegates keep the instance alive, so dropping the local reference
		' does not end it.
		objSelector = Nothing
	End Sub

	Public Shared Sub Add(ByVal cmbBox As ComboBox)
		Dim objSelector As SelectTextOnFocus

		objSelector = New SelectTextOnFocus(cmbBox)
		objSelector = Nothing
	End Sub

	Private Shared Sub ControlsAdd(ByVal cntParent As Control)
		Dim cntControl As Control

		For Each cntControl In cntParent.Controls
			' These two textbox types are left without the handlers, but their children are still
			' visited below.
			If (TypeOf cntControl Is RunwayDirectionTextbox) OrElse (TypeOf cntControl Is CoordinateTextbox) Then

			ElseIf (TypeOf cntControl Is TextBox) Then
				Add(CType(cntControl, TextBox))
			ElseIf (TypeOf cntControl Is ComboBox) Then
				Add(CType(cntControl, ComboBox))
			End If

			' Recursion covers nested containers such as panels and group boxes at any depth.
			ControlsAdd(cntControl)
		Next cntControl
	End Sub

	Private Sub New(ByVal txtBox As TextBox)
		AddHandler txtBox.GotFocus, AddressOf OnGotFocus
		AddHandler txtBox.MouseUp, AddressOf OnMouseUp
	End Sub

	Private Sub New(ByVal cmbBox As ComboBox)
		AddHandler cmbBox.GotFocus, AddressOf OnGotFocus
		AddHandler cmbBox.MouseUp, AddressOf OnMouseUp
	End Sub
	'Call SelectAll when OK to do so
	Private Sub OnGotFocus(ByVal sender As Object, ByVal e As EventArgs)
		pbReceivedFocus = True
		SelectAll(sender)
	End Sub

	Private Sub OnMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
		If (pbReceivedFocus) Then
			If (TypeOf sender Is TextBox) Then
				DirectCast(sender, TextBox).SelectAll()
			ElseIf (TypeOf sender Is ComboBox) Then
				DirectCast(sender, ComboBox).SelectAll()
			End If

			' Clearing the flag here limits re-selection to the first mouse up after focus.
			pbReceivedFocus = False
		End If
	End Sub

	Private Function SelectAll(ByVal sender As Object) As Boolean
		If (TypeOf sender Is TextBox) Then
			DirectCast(sender, TextBox).SelectAll()
		ElseIf (TypeOf sender Is ComboBox) Then
			DirectCast(sender, ComboBox).SelectAll()
		End If
	End Function
End Class
