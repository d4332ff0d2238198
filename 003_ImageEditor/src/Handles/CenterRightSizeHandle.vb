' Resize handle for the middle of an image's right edge, placed by Center and Right, showing a
' horizontal cursor.
Imports System.Windows.Forms

Namespace [Handles]
	Class CenterRightSizeHandle
		Inherits SizeHandle

		Public Sub New()
			MyBase.New(Edge.Center Or Edge.Right)
		End Sub

		Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return Cursors.SizeWE
			End Get
		End Property

	End Class
End Namespace
