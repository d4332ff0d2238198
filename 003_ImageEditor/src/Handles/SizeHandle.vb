' Draws the eight resize handles around an image and finds which one lies under a point. Painting
' and hit testing both walk one shared array of handles, built on first use, so they agree on
' placement and priority. Each instance carries only edge flags. Its square is recomputed from the
' image bounds on every call, so the handles follow the image without being updated.
Imports System.Drawing
Imports ImageEditor.Images
Namespace [Handles]
	MustInherit Class SizeHandle
		Inherits Handle

		''' <summary>
		''' The middle handles subtract 3, half of this size, to centre on an edge.
		''' </summary>
		Private Const pcintHandleWidth As Integer = 6
		Private Const pcintHandleHeight As Integer = 6
		Private Shared psobjHandleForePen As Pen = Pens.Black
		Private Shared psobjHandleFillBrush As Brush = Brushes.Blue

		Private peEdges As Edge

		Protected Sub New(ByVal eEdges As Edge)
			Me.peEdges = eEdges
		End Sub

		Friend ReadOnly Property Edges() As Edge
			Get
				Return Me.peEdges
			End Get
		End Property

		''' <summary>
		''' Draws every handle in outline and fills them blue only when the image can be sized, so
		''' fixed-size images show hollow handles.
		''' </summary>
		Friend Shared Sub OnPaint(ByVal objGraphics As System.Drawing.Graphics, ByVal objAssociatedImage As ImageEditor.Images.Image)
			Dim objHandle As SizeHandle
			Dim stBoundsRectangle As System.Drawing.Rectangle
			Dim stRect As System.Drawing.Rectangle

			stBoundsRectangle = objAssociatedImage.Bounds
			For Each objHandle In Items
				stRect = objHandle.Rectangle(stBoundsRectangle)
				objGraphics.DrawRectangle(psobjHandleForePen, stRect)
				If objAssociatedImage.CanSize Then
					objGraphics.FillRectangle(psobjHandleFillBrush, stRect)
				End If
			Next objHandle
		End Sub

		''' <summary>
		''' Tests handles in Items order, clockwise from top-left, and returns the first whose
		''' square contains the point, or Nothing when the point misses them all.
		''' </summary>
		Friend Shared Function Intersecting(ByVal stBoundsRectangle As System.Drawing.Rectangle, ByVal stPoint As Point) As Handle
			Dim stRect As System.Drawing.Rectangle
			Dim objHandle As SizeHandle

			For Each objHandle In Items
				stRect = objHandle.Rectangle(stBoundsRectangle)

				If stRect.Contains(stPoint) Then
					Return objHandle
				End If
			Next
			Return Nothing
		End Function

		''' <summary>
		''' Left is tested before Right, and Bottom before Top, so each flag pair resolves to one
		''' side. Side and corner squares sit just outside the bounds: left handles end at Left and
		''' right ones start at Right. Example: Left 10 and Width 101 give 101/2 = 50.5, which
		''' rounds away from zero to 51; minus 3 puts the middle handle at X 58. If a flag set has
		''' no flag for an axis, that coordinate stays 0.
		''' </summary>
		Private Function Rectangle(ByVal stBoundsRectangle As System.Drawing.Rectangle) As System.Drawing.Rectangle
			Dim intX As Integer
			Dim intY As Integer

			If (Me.peEdges And Edge.Left) <> 0 Then
				intX = stBoundsRectangle.Left - pcintHandleWidth
			ElseIf (Me.peEdges And Edge.Right) <> 0 Then
				intX = stBoundsRectangle.Right
			ElseIf (Me.peEdges And Edge.Center) <> 0 Then
				intX = stBoundsRectangle.Left + CType(Math.Round(stBoundsRectangle.Width / 2D, MidpointRounding.AwayFromZero) - 3D, Integer)
			End If
			If (Me.peEdges And Edge.Bottom) <> 0 Then
				intY = stBoundsRectangle.Bottom
			ElseIf (Me.peEdges And Edge.Top) <> 0 Then
				intY = stBoundsRectangle.Top - pcintHandleHeight
			ElseIf (Me.peEdges And Edge.Center) <> 0 Then
				intY = stBoundsRectangle.Top + CType(Math.Round(stBoundsRectangle.Height / 2D, MidpointRounding.AwayFromZero) - 3D, Integer)
			End If
			Return New System.Drawing.Rectangle(New Point(intX, intY), New Size(pcintHandleWidth, pcintHandleHeight))
		End Function

		''' <summary>
		''' Built once into a Static local, after which the same array is always returned; the order
		''' fixed here sets hit-test priority.
		''' </summary>
		Private Shared ReadOnly Property Items() As Handle()
			Get
				Static objItems As Handle() = Nothing

				If objItems Is Nothing Then
					Dim objList As New List(Of Handle)
					objList.Add(New TopLeftSizeHandle)
					objList.Add(New TopMiddleSizeHandle)
					objList.Add(New TopRightSizeHandle)
					objList.Add(New CenterRightSizeHandle)
					objList.Add(New BottomRightSizeHandle)
					objList.Add(New BottomMiddleSizeHandle)
					objList.Add(New BottomLeftSizeHandle)
					objList.Add(New CenterLeftSizeHandle)
					objItems = objList.ToArray()
					objList = Nothing
				End If
				Return objItems
			End Get
		End Property

		''' <summary>
		''' Bit flags combined with Or; Center marks the middle of whichever axis has no side flag.
		''' </summary>
		Protected Friend Enum Edge
			Left = 1
			Top = 2
			Right = 4
			Bottom = 8
			Center = 16
		End Enum


	End Class
End Namespace
