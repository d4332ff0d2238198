''' <summary>
''' Shared program-wide values: the program name, the registry settings and the search type list.
''' </summary>
Class Settings

  Public Const ProgramName As String = "Airstrips"

  Public Shared Registry As New RegistrySettings

  Public Shared SearchTypes As New SearchTypesList

End Class
