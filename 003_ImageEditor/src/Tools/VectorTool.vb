' Lets the user drag out a vector shape on the workspace, while subclasses choose the shape
' through AssociatedVectorImage. Mouse down stores the anchor point and clears the selection. Each
' mouse move replaces the preview shape with one sized to the drag. Mouse up selects the last
' shape, records it for undo and switches the toolbar back to the select tool.
Imports System.Drawing.Drawing2D
Imports ImageEditor.Images
Namespace Tools
	Public MustInherit Class VectorTool
		Inherits Tool

		Protected MustOverride Function AssociatedVectorImage(ByVal stBounds As System.Drawing.Rectangle) As VectorImage

#Region "Mouse and Key Event Handlers"

		Protected Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return Cursors.Cross
			End Get
		End Property

		Private pstLastPosition As Point
		Private pobjVectorImage As VectorImage
		Protected Friend Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
			' This is cleared so the next move does not remove the shape left by an earlier drag.
			pobjVectorImage = Nothing
			pstLastPosition = e.Location
			Me.Workspace.SelectedImages.Clear()
			CaptureEnabled = True
		End Sub

		Protected Friend Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
			If CaptureEnabled Then
				If pobjVectorImage IsNot Nothing Then Me.Workspace.Images.Remove(pobjVectorImage)

				' The bounds span the anchor and the cursor in either direction and include both
				' points: anchor (10,20) and cursor (4,25) give location (4,20) and size 7 by 6.
				Dim stSize As Size = New Size(Math.Abs(e.X - pstLastPosition.X) + 1, Math.Abs(e.Y - pstLastPosition.Y) + 1)
				Dim stLocation As Point = New Point(Math.Min(pstLastPosition.X, e.X), Math.Min(pstLastPosition.Y, e.Y))
				Dim stRectangle As System.Drawing.Rectangle = New System.Drawing.Rectangle(stLocation, stSize)
				pobjVectorImage = AssociatedVectorImage(stRectangle)
				CopyFormattingTo(pobjVectorImage)

				Me.Workspace.Images.Add(pobjVectorImage)
				Me.Workspace.Invalidate()
			End If
		End Sub

		Protected Friend Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
			CaptureEnabled = False
			' A click without any movement creates no shape, so nothing is selected or recorded
			' and the tool stays the same.
			If pobjVectorImage IsNot Nothing Then
				pobjVectorImage.IsSelected = True
				Me.Workspace.UndoHistory.ImageCreated(pobjVectorImage)
				Me.Workspace.Toolbar.CurrentTool = New SelectPositionSizeTool
				Me.Workspace.Invalidate()
			End If
		End Sub

		Protected Friend Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
		End Sub

		Protected Friend Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
		End Sub

#End Region
	End Class

End Namespace
