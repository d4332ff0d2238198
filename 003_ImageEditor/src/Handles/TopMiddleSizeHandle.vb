Imports System.Windows.Forms

Namespace [Handles]
	Class TopMiddleSizeHandle
		Inherits SizeHandle

		Public Sub New()
			' Center combined with Top marks the middle of the top edge rather than a corner.
			MyBase.New(Edge.Center Or Edge.Top)
		End Sub

		Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				' A vertical-only arrow, because this handle sits midway along a horizontal edge.
				Return Cursors.SizeNS
			End Get
		End Property

	End Class
End Namespace
