' Base for image handles; each subclass supplies the mouse cursor shown while over it.
Namespace [Handles]
	MustInherit Class Handle

		Friend MustOverride ReadOnly Property Cursor() As System.Windows.Forms.Cursor
	End Class
End Namespace
