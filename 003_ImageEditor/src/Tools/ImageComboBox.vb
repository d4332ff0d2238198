Namespace Tools
	''' <summary>
	''' A drop-down list of the predefined images the image tool can insert, shown by Description.
	''' </summary>
	Public Class ImageComboBox
		Inherits ComboBox

		Public Sub New()
			MyBase.New()
			DropDownStyle = ComboBoxStyle.DropDownList
			DisplayMember = "Description"
		End Sub

	End Class
End Namespace
