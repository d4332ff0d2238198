' Adds click-to-sort by column text to the Windows Forms list view. The constructor installs a
' string sorter as ListViewItemSorter. That sorter handles ColumnClick on the same list view,
' updates its remembered column and direction, and calls Sort, which calls back into its
' IComparer.Compare. Compare hands the per-column comparison to a pluggable comparer and negates
' the result for descending order. Sorting starts on column 0, ascending.
Imports System.Windows.Forms

Public Class ListView
	Inherits System.Windows.Forms.ListView

#Region "sorting"

	''' <summary>
	''' Unlike IComparer, this takes the column index, so a new sort kind only needs a comparer
	''' passed to the ListViewSorter base.
	''' </summary>
	Private Interface IListViewComparer
		Function Compare(ByVal intColumn As Integer, ByVal objItem1 As ListViewItem, ByVal objItem2 As ListViewItem) As Integer
	End Interface

	Private Class ListViewStringSorter
		Inherits ListView.ListViewSorter

#Region "comparer"

		Private Class Comparer
			Implements ListView.IListViewComparer

			Public Function Compare(ByVal intColumn As Integer, ByVal objItem1 As ListViewItem, ByVal objItem2 As ListViewItem) As Integer Implements ListView.IListViewComparer.Compare
				' Sub-item 0 is the item's own text. String.Compare is culture-sensitive, and an
				' item with fewer sub-items than the clicked column makes the indexer throw.
				Return String.Compare(objItem1.SubItems(intColumn).Text, objItem2.SubItems(intColumn).Text)
			End Function

		End Class

#End Region

		Public Sub New(ByVal lvwListView As ListView)
			MyBase.New(lvwListView, New Comparer)
		End Sub

	End Class

	Private MustInherit Class ListViewSorter
		Implements System.Collections.IComparer

		Private pbAscending As Boolean = True
		Private pintColumn As Integer = 0
		''' <summary>
		''' WithEvents is what lets the Handles clause below attach to ColumnClick.
		''' </summary>
		Private WithEvents plvwListView As Airstrips.ListView
		Private pobjComparer As ListView.IListViewComparer

		Protected Sub New(ByVal lvwListView As Airstrips.ListView, ByVal objComparer As ListView.IListViewComparer)
			If ((lvwListView Is Nothing) Or (objComparer Is Nothing)) Then Throw New ArgumentNullException

			plvwListView = lvwListView
			pobjComparer = objComparer
		End Sub

#Region "events"

		Private Sub plvwListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles plvwListView.ColumnClick
			' For example, while sorted on column 0, clicking column 2 sorts it ascending, and a
			' second click on column 2 makes it descending.
			If pintColumn <> e.Column Then
				'Sorting column changed so reset sorting order
				pbAscending = True
				pintColumn = e.Column
			Else
				'Sorting column same as last time therefore invert sorting order
				pbAscending = Not pbAscending
			End If
			plvwListView.Sort()
		End Sub

#End Region

#Region "sort"

		Private Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
			Dim intDirection As Integer
			intDirection = pobjComparer.Compare(pintColumn, CType(x, ListViewItem), CType(y, ListViewItem))
			' Negating the comparer's result reverses the order without a second comparer.
			If (Not pbAscending) Then intDirection = -intDirection
			Return intDirection
		End Function

#End Region

	End Class

#End Region

	Private pobjSorter As Airstrips.ListView.ListViewStringSorter

	Public Sub New()
		MyBase.New()

		pobjSorter = New Airstrips.ListView.ListViewStringSorter(Me)
		Me.ListViewItemSorter = pobjSorter
	End Sub

End Class
