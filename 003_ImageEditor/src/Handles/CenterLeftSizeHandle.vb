' Resize handle for the middle of an image's left edge, placed by Left and Center, showing a
' horizontal cursor.
Imports System.Windows.Forms

Namespace [Handles]
	Class CenterLeftSizeHandle
		Inherits SizeHandle

		Public Sub New()
			MyBase.New(Edge.Left Or Edge.Center)
		End Sub

		Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return Cursors.SizeWE
			End Get
		End Property

	End Class
End Namespace
