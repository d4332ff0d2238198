' Saves and restores a list view's column widths in the registry, one value per column. The
' constructor opens or creates a subkey named after the list view, under either a per-application
' key in the current-user hive or a caller-supplied root, and then applies any stored widths at
' once. When the parent form's Closed event fires, the current widths are written back through
' that same key. The key stays open until Dispose, so Save depends on Dispose not having run
' before the form closes.
Imports System.Windows.Forms

Public Class ColumnsRestore
	Implements System.IDisposable

#Region "key"

	Private WithEvents pfrmParent As System.Windows.Forms.Form
	Private pobjListView As ListView
	Private pobjKey As Microsoft.Win32.RegistryKey

	Private Function Key(ByVal strApplicationName As String, ByVal objListView As ListView) As Microsoft.Win32.RegistryKey
		Dim strKey As String

		strKey = "Software\Obdero\" & strApplicationName & "\ColumnWidths\"

		' The Using closes only the application key; the subkey returned from it is its own handle
		' and stays open in pobjKey.
		Using objApplicationKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strKey)
			Return Key(objApplicationKey, objListView)
		End Using
	End Function

	Private Function Key(ByVal objRootKey As Microsoft.Win32.RegistryKey, ByVal objListView As ListView) As Microsoft.Win32.RegistryKey
		Dim strName As String

		strName = objListView.Name
		' The key is opened writable because Save later calls SetValue on it. Its name comes from
		' the control's Name, so list views with the same Name under one root share their widths.
		Key = objRootKey.OpenSubKey(strName, True)
		If (Key Is Nothing) Then Key = objRootKey.CreateSubKey(strName)
	End Function

#End Region

#Region "construct"

	Public Sub New(ByVal frmParent As System.Windows.Forms.Form, ByVal objListView As ListView, ByVal strApplicationName As String)
		pobjKey = Key(strApplicationName, objListView)

		pfrmParent = frmParent
		pobjListView = objListView
		Restore()
	End Sub

	Public Sub New(ByVal frmParent As Form, ByVal objListView As ListView, ByVal objRootKey As Microsoft.Win32.RegistryKey)
		' Only this overload checks its root; the string overload always builds its own key.
		If (objRootKey Is Nothing) Then Throw New ArgumentNullException

		pfrmParent = frmParent

		pobjListView = objListView
		pobjKey = Key(objRootKey, objListView)

		Restore()
	End Sub

#End Region

#Region "restore"

	Private Sub Restore()
		Dim i, intWidth As Integer
		Dim objColumn As ColumnHeader

		For Each objColumn In pobjListView.Columns
			' Values are named by column index, so the first column's width is under "0". A
			' missing value returns -1, which leaves the designer width in place.
			intWidth = pobjKey.GetValue(i, -1)
			If (intWidth > -1) Then objColumn.Width = intWidth
			i += 1
		Next objColumn
	End Sub

#End Region

#Region "save"

	Private Sub Save()
		Dim i As Integer
		Dim objColumn As ColumnHeader

		For Each objColumn In pobjListView.Columns
			pobjKey.SetValue(i, objColumn.Width)
			i += 1
		Next objColumn
	End Sub

#End Region

#Region "events"

	''' <summary>
	''' Widths are captured once, at close, so resizing during the session costs no registry writes.
	''' </summary>
	Private Sub pfrmParent_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles pfrmParent.Closed
		Save()
	End Sub

#End Region

#Region "IDisposable"

	Private Sub System_IDisposable_Dispose() Implements IDisposable.Dispose
		pobjKey.Close()
	End Sub

#End Region

End Class
