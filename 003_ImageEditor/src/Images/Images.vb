' Holds a workspace's images in list order and keeps the workspace in step as images come and go.
' Add and Remove raise events and change parent state. Insert and RemoveNoDeselect change only the
' list, so setting the parent, updating the selection, raising events and repainting are left to
' the caller.
Namespace Images
	Public Class Images
		Implements System.Collections.IEnumerable

		Friend Event ImageAdded(ByVal objImage As Image)
		Friend Event ImageDeleted(ByVal objImage As Image)

		Private pobjItems As System.Collections.Generic.List(Of ImageEditor.Images.Image)
		Private pobjParent As Workspace

		Friend Sub New(ByVal objParent As Workspace)
			Me.pobjItems = New System.Collections.Generic.List(Of ImageEditor.Images.Image)
			Me.pobjParent = objParent
		End Sub

		''' <summary>
		''' Sets the image's parent workspace before raising ImageAdded, so handlers see the image
		''' attached, and then asks the workspace to repaint.
		''' </summary>
		Public Sub Add(ByVal objImage As Image)
			Me.pobjItems.Add(objImage)
			objImage.ParentWorkspace = Me.pobjParent
			RaiseEvent ImageAdded(objImage)
			Me.pobjParent.Invalidate()
		End Sub

		Public Sub Insert(ByVal intZOrderIndex As Integer, ByVal objImage As Image)
			Me.pobjItems.Insert(intZOrderIndex, objImage)
		End Sub

		Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Image
			Get
				Return Me.pobjItems.Item(intIndex)
			End Get
		End Property

		''' <summary>
		''' Deselects first, so the image has left the selection before ImageDeleted is raised; no
		''' repaint is requested here.
		''' </summary>
		Public Sub Remove(ByVal objImage As Image)
			objImage.IsSelected = False
			Me.pobjItems.Remove(objImage)
			RaiseEvent ImageDeleted(objImage)
		End Sub

		''Remove without setting IsSelected=False. For efficiency
		''during undo, etc
		Friend Sub RemoveNoDeselect(ByVal objImage As Image)

			Me.pobjItems.Remove(objImage)
		End Sub

		Public Sub SelectAll()
			Dim objImage As Image

			Me.pobjParent.SelectedImages.Clear()
			For Each objImage In Me
				Me.pobjParent.SelectedImages.Add(objImage)
			Next
		End Sub

		''' <summary>
		''' Also empties the selection and the undo history, and raises no ImageDeleted events.
		''' </summary>
		Public Sub Clear()
			Me.pobjItems.Clear()
			Me.pobjParent.SelectedImages.Clear()
			Me.pobjParent.UndoHistory.Clear()
		End Sub

		Public ReadOnly Property Count() As Integer
			Get
				Return Me.pobjItems.Count
			End Get
		End Property

		Private Function IEnumerable_GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return Me.pobjItems.GetEnumerator

		End Function

	End Class
End Namespace
