' Provides the triangle drawing tool: VectorTool handles the dragging, and this class supplies its
' icon, the name "Triangle" and a Triangle built from the dragged bounds.
Imports System.Drawing.Drawing2D
Namespace Tools
	Public Class TriangleTool
		Inherits VectorTool

		Private pobjIcon As Image = LoadResourceImage("triangle.gif")
		Public Overrides ReadOnly Property AssociatedIcon() As System.Drawing.Image
			Get
				Return pobjIcon
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Triangle"
			End Get
		End Property

		Protected Overrides Function AssociatedVectorImage(ByVal stBounds As Rectangle) As Images.VectorImage
			Return New Images.Triangle(stBounds)
		End Function

	End Class
End Namespace
