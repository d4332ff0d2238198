Namespace Tools
	''' <summary>
	''' A drop-down list of line widths in points, 1 selected at start.
	''' </summary>
	Public Class LineWidthComboBox
		Inherits ComboBox

		''' <summary>
		''' One width in the list.
		''' </summary>
		Public Class LineWidth
			Private psngPointSize As Single

			Public Sub New(ByVal sngPointSize As Single)
				psngPointSize = sngPointSize
			End Sub

			Public ReadOnly Property PointSize() As Single
				Get
					Return psngPointSize
				End Get
			End Property

			''' <summary>
			''' The text shown in the list, such as "2 pt".
			''' </summary>
			Public Overrides Function ToString() As String
				Return psngPointSize & " pt"
			End Function
		End Class

		Public Event SelectedWidthChanged(ByVal objWidth As LineWidth)

		Public Sub New()
			MyBase.New()
			DropDownStyle = ComboBoxStyle.DropDownList
			For Each sngWidth As Single In New Single() {1, 2, 3, 4, 6, 8}
				Items.Add(New LineWidth(sngWidth))
			Next
			SelectedIndex = 0
		End Sub

		Public ReadOnly Property SelectedLineWidth() As LineWidth
			Get
				Return CType(SelectedItem, LineWidth)
			End Get
		End Property

		Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
			MyBase.OnSelectedIndexChanged(e)
			If SelectedItem IsNot Nothing Then RaiseEvent SelectedWidthChanged(SelectedLineWidth)
		End Sub

	End Class
End Namespace
