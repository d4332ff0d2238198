Namespace Tools
	''' <summary>
	''' A drop-down list of colours, Transparent first and selected at start.
	''' </summary>
	Public Class ColorComboBox
		Inherits ComboBox

		Public Event SelectedColorChanged(ByVal stColor As Color)

		Public Sub New()
			MyBase.New()
			DropDownStyle = ComboBoxStyle.DropDownList
			DisplayMember = "Name"
			For Each stColor As Color In New Color() {Color.Transparent, Color.Black, Color.White, Color.Gray, Color.Red, _
			 Color.Orange, Color.Yellow, Color.Green, Color.Blue, Color.Brown}
				Items.Add(stColor)
			Next
			SelectedIndex = 0
		End Sub

		''' <summary>
		''' The colour chosen; setting a colour not in the list adds it.
		''' </summary>
		Public Property SelectedColor() As Color
			Get
				Return CType(SelectedItem, Color)
			End Get
			Set(ByVal Value As Color)
				If Not Items.Contains(Value) Then Items.Add(Value)
				SelectedItem = Value
			End Set
		End Property

		Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
			MyBase.OnSelectedIndexChanged(e)
			If SelectedItem IsNot Nothing Then RaiseEvent SelectedColorChanged(SelectedColor)
		End Sub

	End Class
End Namespace
