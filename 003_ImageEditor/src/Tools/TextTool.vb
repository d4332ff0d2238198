Namespace Tools
	''' <summary>
	''' A click asks for a text, its font and colour, and places the text at the click.
	''' </summary>
	Public Class TextTool
		Inherits Tool

#Region "Members"

		Private pobjIcon As Image = LoadResourceImage("text.gif")
#End Region

#Region "Properties"

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Text"
			End Get
		End Property

		Public Overrides ReadOnly Property AssociatedIcon() As System.Drawing.Image
			Get
				Return pobjIcon
			End Get
		End Property

		Protected Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return Cursors.IBeam
			End Get
		End Property
#End Region

#Region "Mouse and Key Event Handlers"

		''' <summary>
		''' Opens frmTextInput; on OK adds the text as the only selected image, records it for undo
		''' and returns to the select tool.
		''' </summary>
		Protected Friend Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
			Dim objText As Images.TextualImage

			If e.Button <> MouseButtons.Left Then Exit Sub
			Using frmInput As New frmTextInput
				If frmInput.ShowDialog(Workspace) <> DialogResult.OK Then Exit Sub
				objText = New Images.TextualImage(e.Location, frmInput.InputText, frmInput.InputFont)
				objText.TextColor = frmInput.InputFontColor
			End Using

			Workspace.Images.Add(objText)
			Workspace.SelectedImages.Clear()
			objText.IsSelected = True
			Workspace.UndoHistory.ImageCreated(objText)
			Workspace.Toolbar.CurrentTool = New SelectPositionSizeTool
			Workspace.Invalidate()
		End Sub

		Protected Friend Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
		End Sub

		Protected Friend Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
		End Sub

		Protected Friend Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
		End Sub

		Protected Friend Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
		End Sub
#End Region

	End Class
End Namespace
