' Resize handle for an image's bottom-left corner, placed by the Left and Bottom flags, showing a
' diagonal cursor.
Imports System.Windows.Forms

Namespace [Handles]
	Class BottomLeftSizeHandle
		Inherits SizeHandle

		Public Sub New()
			MyBase.New(Edge.Left Or Edge.Bottom)
		End Sub

		Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return Cursors.SizeNESW
			End Get
		End Property

	End Class
End Namespace
