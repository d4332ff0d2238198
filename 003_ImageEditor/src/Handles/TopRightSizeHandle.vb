Imports System.Windows.Forms

Namespace [Handles]
	Class TopRightSizeHandle
		Inherits SizeHandle

		Public Sub New()
			' Passes Top combined with Right through Or, so the base handle is told it is the
			' top-right corner.
			MyBase.New(Edge.Top Or Edge.Right)
		End Sub

		Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
			Get
				' This diagonal arrow runs from northeast to southwest, through the top-right
				' corner.
				Return Cursors.SizeNESW
			End Get
		End Property

	End Class
End Namespace
