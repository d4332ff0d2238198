Imports System.Windows.Forms

Namespace [Handles]
	Class TopLeftSizeHandle
		Inherits SizeHandle

		Public Sub New()
			' Passes Top combined with Left through Or, so the base handle is told it is the
			' top-left corner.
			MyBase.New(Edge.Top Or Edge.Left)
		End Sub

		Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				' This diagonal arrow runs from northwest to southeast, through the top-left
				' corner.
				Return Cursors.SizeNWSE
			End Get
		End Property

	End Class
End Namespace
