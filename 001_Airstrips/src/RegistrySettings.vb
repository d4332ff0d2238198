''' <summary>
''' Registry settings rooted under the program name. Its factory methods build FormRestore and
''' ColumnsRestore objects for a given form or list view, and each one is handed this object's root
''' key.
''' </summary>
Class RegistrySettings
  Inherits RegistrySettingsBase

  Public Sub New()
    MyBase.New(Settings.ProgramName)
  End Sub

  Public Function FormRestore(frmForm As Form) As FormRestore
    Return New FormRestore(frmForm,
     MyBase.RootKey)
  End Function

  Public Function FormRestore(frmForm As Form,
      eType As FormRestore.Type) As FormRestore
    Return New FormRestore(frmForm, MyBase.RootKey,
     eType)
  End Function

  Public Function ColumnsRestore(frmParent As Form,
    lvwList As ListView) As ColumnsRestore
    Return New ColumnsRestore(frmParent, lvwList,
    MyBase.RootKey)
  End Function

End Class
