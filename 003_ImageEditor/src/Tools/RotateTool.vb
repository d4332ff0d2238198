Namespace Tools
	''' <summary>
	''' Rotates the selected images about their centres by the angle the pointer turns through
	''' around each centre while dragging.
	''' </summary>
	Public Class RotateTool
		Inherits Tool

#Region "Members"

		Private pobjIcon As Image = LoadResourceImage("rotate.gif")
		Private pobjImages() As Images.Image
		Private psngOriginalRotations() As Single
		Private pstCenters() As Point
		Private pstDownPosition As Point
		Private pbRotated As Boolean
#End Region

#Region "Properties"

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Rotate"
			End Get
		End Property

		Public Overrides ReadOnly Property AssociatedIcon() As System.Drawing.Image
			Get
				Return pobjIcon
			End Get
		End Property

		Protected Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return Cursors.Hand
			End Get
		End Property
#End Region

#Region "Mouse and Key Event Handlers"

		''' <summary>
		''' Notes each selected image's rotation and centre and hides its grips.
		''' </summary>
		Protected Friend Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
			pobjImages = Workspace.SelectedImages.ZOrderList()
			ReDim psngOriginalRotations(pobjImages.Length - 1)
			ReDim pstCenters(pobjImages.Length - 1)
			For intIndex As Integer = 0 To pobjImages.Length - 1
				psngOriginalRotations(intIndex) = pobjImages(intIndex).Rotation
				pstCenters(intIndex) = pobjImages(intIndex).Center
				pobjImages(intIndex).IsBeingRotated = True
			Next
			pstDownPosition = e.Location
			pbRotated = False
			CaptureEnabled = True
			Workspace.Invalidate()
		End Sub

		Protected Friend Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
			If Not CaptureEnabled Then Exit Sub

			For intIndex As Integer = 0 To pobjImages.Length - 1
				pobjImages(intIndex).Rotation = psngOriginalRotations(intIndex) + _
				 Angle(pstCenters(intIndex), e.Location) - Angle(pstCenters(intIndex), pstDownPosition)
				pbRotated = True
			Next
			Workspace.Invalidate()
		End Sub

		''' <summary>
		''' Shows the grips again and raises ImageRotated for each image turned.
		''' </summary>
		Protected Friend Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
			If Not CaptureEnabled Then Exit Sub
			CaptureEnabled = False

			For Each objImage As Images.Image In pobjImages
				objImage.IsBeingRotated = False
				If pbRotated Then Workspace.RaiseEventImageRotated(objImage)
			Next
			Workspace.Invalidate()
		End Sub

		Protected Friend Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
		End Sub

		Protected Friend Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
		End Sub
#End Region

#Region "Methods"

		''' <summary>
		''' The direction in degrees from stCenter to stPoint, clockwise from the positive x axis
		''' on screen.
		''' </summary>
		Private Function Angle(ByVal stCenter As Point, ByVal stPoint As Point) As Single
			Return CSng(Math.Atan2(stPoint.Y - stCenter.Y, stPoint.X - stCenter.X) * 180 / Math.PI)
		End Function
#End Region

	End Class
End Namespace
