Namespace Tools
	''' <summary>
	''' Selects images by click or by dragging a rectangle, moves the selection by dragging it and
	''' resizes an image by dragging one of its grips. Every drawing tool returns to this tool.
	''' </summary>
	Public Class SelectPositionSizeTool
		Inherits Tool

#Region "Members"

		''' <summary>
		''' What the running drag does.
		''' </summary>
		Private Enum DragMode
			None
			SelectRectangle
			Move
			Size
		End Enum

		Private pobjIcon As Image = LoadResourceImage("select.gif")
		Private pobjCursor As System.Windows.Forms.Cursor = Cursors.Default
		Private peDragMode As DragMode = DragMode.None
		Private pstDownPosition As Point
		Private pbMoved As Boolean
		''' <summary>
		''' The image pressed on when the drag started; with no move and no Shift or Control it
		''' becomes the only selected image on release.
		''' </summary>
		Private pobjDownImage As Images.Image
		''' <summary>
		''' Translations of the selected images when a move started, in selection order.
		''' </summary>
		Private pstOriginalTranslations() As Point
		Private pobjSizeImage As Images.Image
		Private pobjSizeHandle As [Handles].SizeHandle
		Private pstOriginalBounds As Rectangle
#End Region

#Region "Properties"

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Select, Move and Size"
			End Get
		End Property

		Public Overrides ReadOnly Property AssociatedIcon() As System.Drawing.Image
			Get
				Return pobjIcon
			End Get
		End Property

		''' <summary>
		''' The grip's cursor while the pointer is over a grip of a sizable selected image,
		''' otherwise the default cursor.
		''' </summary>
		Protected Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return pobjCursor
			End Get
		End Property
#End Region

#Region "Mouse and Key Event Handlers"

		Protected Friend Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
			Dim objImage As Images.Image
			Dim bAdd As Boolean = (Control.ModifierKeys And (Keys.Shift Or Keys.Control)) <> Keys.None

			pstDownPosition = e.Location
			pbMoved = False
			pobjDownImage = Nothing
			CaptureEnabled = True

			' A grip of a sizable selected image starts a resize.
			pobjSizeHandle = SizeHandleAt(e.Location, pobjSizeImage)
			If pobjSizeHandle IsNot Nothing Then
				pstOriginalBounds = pobjSizeImage.Bounds
				peDragMode = DragMode.Size
				Exit Sub
			End If

			objImage = TopMostImageAt(e.Location)
			If objImage Is Nothing Then
				If Not bAdd Then SelectionClear()
				peDragMode = DragMode.SelectRectangle
			Else
				If Not objImage.IsSelected Then
					If Not bAdd Then SelectionClear()
					objImage.IsSelected = True
				ElseIf Not bAdd Then
					pobjDownImage = objImage
				End If
				ReDim pstOriginalTranslations(Workspace.SelectedImages.Count - 1)
				For intIndex As Integer = 0 To Workspace.SelectedImages.Count - 1
					pstOriginalTranslations(intIndex) = Workspace.SelectedImages(intIndex).Translation
				Next
				peDragMode = DragMode.Move
			End If
			Workspace.Invalidate()
		End Sub

		Protected Friend Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
			Dim objHandle As [Handles].SizeHandle
			Dim objImage As Images.Image = Nothing
			Dim intDeltaX As Integer = e.X - pstDownPosition.X
			Dim intDeltaY As Integer = e.Y - pstDownPosition.Y

			If Not CaptureEnabled Then
				objHandle = SizeHandleAt(e.Location, objImage)
				If objHandle Is Nothing Then
					pobjCursor = Cursors.Default
				Else
					pobjCursor = objHandle.Cursor
				End If
				Exit Sub
			End If

			If intDeltaX = 0 And intDeltaY = 0 And Not pbMoved Then Exit Sub

			Select Case peDragMode
				Case DragMode.Move
					pbMoved = True
					' Translation is in unzoomed units, so the pointer's move is divided by the zoom.
					For intIndex As Integer = 0 To Workspace.SelectedImages.Count - 1
						Workspace.SelectedImages(intIndex).Translation = pstOriginalTranslations(intIndex) + _
						 New Size(CInt(intDeltaX / Workspace.ZoomLevel), CInt(intDeltaY / Workspace.ZoomLevel))
					Next
					Workspace.Invalidate()

				Case DragMode.Size
					' The old size is recorded once, before the first change.
					If Not pbMoved Then Workspace.UndoHistory.ImagesSized(New Images.Image() {pobjSizeImage})
					pbMoved = True
					SizeImage(pobjSizeImage, SizedBounds(intDeltaX, intDeltaY))
					Workspace.Invalidate()

				Case DragMode.SelectRectangle
					pbMoved = True
			End Select
		End Sub

		Protected Friend Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
			Dim stRectangle As Rectangle

			If Not CaptureEnabled Then Exit Sub
			CaptureEnabled = False

			Select Case peDragMode
				Case DragMode.SelectRectangle
					stRectangle = New Rectangle(Math.Min(pstDownPosition.X, e.X), Math.Min(pstDownPosition.Y, e.Y), _
					 Math.Abs(e.X - pstDownPosition.X) + 1, Math.Abs(e.Y - pstDownPosition.Y) + 1)
					For Each objImage As Images.Image In Workspace.Images
						If objImage.Intersects(stRectangle) Then objImage.IsSelected = True
					Next

				Case DragMode.Move
					If pbMoved Then
						For Each objImage As Images.Image In Workspace.SelectedImages
							Workspace.RaiseEventImageMoved(objImage)
						Next
					ElseIf pobjDownImage IsNot Nothing Then
						' A plain click on a selected image drops the rest of the selection.
						SelectionClear()
						pobjDownImage.IsSelected = True
					End If

				Case DragMode.Size
					If pbMoved Then Workspace.RaiseEventImageSized(pobjSizeImage)
			End Select

			peDragMode = DragMode.None
			pobjDownImage = Nothing
			pobjSizeImage = Nothing
			Workspace.Invalidate()
		End Sub

		''' <summary>
		''' The Delete key deletes the selected images.
		''' </summary>
		Protected Friend Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
			If e.KeyCode = Keys.Delete Then Workspace.SelectedImagesDelete()
		End Sub

		Protected Friend Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
		End Sub
#End Region

#Region "Methods"

		''' <summary>
		''' Returns the topmost image under the point, or Nothing.
		''' </summary>
		Private Function TopMostImageAt(ByVal stPoint As Point) As Images.Image
			For intIndex As Integer = Workspace.Images.Count - 1 To 0 Step -1
				If Workspace.Images(intIndex).Intersects(stPoint) Then Return Workspace.Images(intIndex)
			Next
			Return Nothing
		End Function

		''' <summary>
		''' Returns the grip under the point of the topmost selected image that can be sized, with
		''' that image in objImage; Nothing when there is none.
		''' </summary>
		Private Function SizeHandleAt(ByVal stPoint As Point, ByRef objImage As Images.Image) As [Handles].SizeHandle
			Dim objImages() As Images.Image = Workspace.SelectedImages.ZOrderList()
			Dim objHandle As [Handles].Handle

			For intIndex As Integer = objImages.Length - 1 To 0 Step -1
				If objImages(intIndex).CanSize Then
					objHandle = objImages(intIndex).IntersectingHandle(stPoint)
					If objHandle IsNot Nothing Then
						objImage = objImages(intIndex)
						Return DirectCast(objHandle, [Handles].SizeHandle)
					End If
				End If
			Next
			Return Nothing
		End Function

		''' <summary>
		''' The bounds of the image being sized with the dragged grip's edges moved by the
		''' pointer's move; never smaller than 1x1.
		''' </summary>
		Private Function SizedBounds(ByVal intDeltaX As Integer, ByVal intDeltaY As Integer) As Rectangle
			Dim stBounds As Rectangle = pstOriginalBounds
			Dim eEdges As [Handles].SizeHandle.Edge = pobjSizeHandle.Edges

			If (eEdges And [Handles].SizeHandle.Edge.Left) <> 0 Then
				stBounds.X += intDeltaX
				stBounds.Width -= intDeltaX
			ElseIf (eEdges And [Handles].SizeHandle.Edge.Right) <> 0 Then
				stBounds.Width += intDeltaX
			End If
			If (eEdges And [Handles].SizeHandle.Edge.Top) <> 0 Then
				stBounds.Y += intDeltaY
				stBounds.Height -= intDeltaY
			ElseIf (eEdges And [Handles].SizeHandle.Edge.Bottom) <> 0 Then
				stBounds.Height += intDeltaY
			End If
			If stBounds.Width < 1 Then stBounds.Width = 1
			If stBounds.Height < 1 Then stBounds.Height = 1
			Return stBounds
		End Function

		''' <summary>
		''' Scales the image so its bounds become stBounds. An axis along which the image has no
		''' extent (a straight line) keeps its scale.
		''' </summary>
		Private Sub SizeImage(ByVal objImage As Images.Image, ByVal stBounds As Rectangle)
			With objImage.UnTransformedSize()
				If .Width > 0 Then objImage.ScaleX = stBounds.Width / (.Width * Workspace.ZoomLevel)
				If .Height > 0 Then objImage.ScaleY = stBounds.Height / (.Height * Workspace.ZoomLevel)
			End With
			objImage.Location = stBounds.Location
		End Sub

		''' <summary>
		''' Drops every image from the selection.
		''' </summary>
		Private Sub SelectionClear()
			If Workspace.SelectedImages.Count > 0 Then
				Workspace.SelectedImages.Clear()
				Workspace.RaiseEventSelectedImagesChanged()
			End If
		End Sub
#End Region

	End Class
End Namespace
