Imports System.Drawing.Drawing2D

Namespace Tools
	''' <summary>
	''' A drop-down list of line dash styles, Solid selected at start.
	''' </summary>
	Public Class LineStyleComboBox
		Inherits ComboBox

		''' <summary>
		''' Offers the five dash styles in a fixed list, Solid preselected, and announces each
		''' change of choice through SelectedStyleChanged with the chosen style.
		''' </summary>
		Public Event SelectedStyleChanged(ByVal eStyle As DashStyle)

		Public Sub New()
			MyBase.New()
			DropDownStyle = ComboBoxStyle.DropDownList
			For Each eStyle As DashStyle In New DashStyle() {DashStyle.Solid, DashStyle.Dash, DashStyle.Dot, DashStyle.DashDot, DashStyle.DashDotDot}
				Items.Add(eStyle)
			Next
			SelectedIndex = 0
		End Sub

		Public ReadOnly Property SelectedStyle() As DashStyle
			Get
				Return CType(SelectedItem, DashStyle)
			End Get
		End Property

		Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
			MyBase.OnSelectedIndexChanged(e)
			' With no selection (index -1) SelectedItem is Nothing, so the event is skipped and
			' listeners only ever receive a style actually in the list.
			If SelectedItem IsNot Nothing Then RaiseEvent SelectedStyleChanged(SelectedStyle)
		End Sub

	End Class
End Namespace
