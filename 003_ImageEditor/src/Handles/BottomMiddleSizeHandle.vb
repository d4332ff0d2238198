' Resize handle for the middle of an image's bottom edge, placed by Center and Bottom, showing a
' vertical cursor.
Imports System.Windows.Forms

Namespace [Handles]
	Class BottomMiddleSizeHandle
		Inherits SizeHandle

		Public Sub New()
			MyBase.New(Edge.Center Or Edge.Bottom)
		End Sub

		Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return Cursors.SizeNS
			End Get
		End Property

	End Class
End Namespace
