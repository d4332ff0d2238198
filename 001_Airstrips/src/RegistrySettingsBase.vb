' Base for settings classes that read and write named values under a per-application registry key,
' in the current-user hive unless local machine is requested. The constructor opens the key
' writable, or creates it if absent, and keeps it for the object's life. Derived classes reach it
' through the default Value property, RootKey and GetSubKey.
Imports Microsoft.Win32

Friend MustInherit Class RegistrySettingsBase
	Private pobjKey As RegistryKey

	Protected ReadOnly Property RootKey() As Microsoft.Win32.RegistryKey
		Get
			Return pobjKey
		End Get
	End Property

	Default Protected Property Value(ByVal strName As String, Optional ByVal objDefault As Object = Nothing) As Object
		Get
			' Returns objDefault, or Nothing when that is omitted, if the value is absent.
			Return pobjKey.GetValue(strName, objDefault)
		End Get
		Set(ByVal Value As Object)
			pobjKey.SetValue(strName, Value)
		End Set
	End Property

	Protected ReadOnly Property GetSubKey(ByVal strName As String) As RegistryKey
		Get
			GetSubKey = pobjKey.OpenSubKey(strName, True)
			' Each access opens a new handle, which the caller owns.
			If (GetSubKey Is Nothing) Then GetSubKey = pobjKey.CreateSubKey(strName)
		End Get
	End Property

	Public Sub New(ByVal strApplicationName As String)
		Me.New(strApplicationName, False)
	End Sub

	Public Sub New(ByVal strApplicationName As String, ByVal bHiveIsLocalMachine As Boolean)
		Dim strKey As String
		Dim objHive As RegistryKey

		strKey = "Software\GarteRel\" & strApplicationName & "\"

		If (bHiveIsLocalMachine) Then
			objHive = Registry.LocalMachine
		Else
			objHive = Registry.CurrentUser
		End If

		pobjKey = objHive.OpenSubKey(strKey, True)
		If (pobjKey Is Nothing) Then pobjKey = objHive.CreateSubKey(strKey)
	End Sub

End Class
