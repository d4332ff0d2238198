' Resize handle for an image's bottom-right corner, placed by the Right and Bottom flags, showing
' a diagonal cursor.
Imports System.Windows.Forms

Namespace [Handles]
	Class BottomRightSizeHandle
		Inherits SizeHandle

		Public Sub New()
			MyBase.New(Edge.Right Or Edge.Bottom)
		End Sub

		Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return Cursors.SizeNWSE
			End Get
		End Property

	End Class
End Namespace
