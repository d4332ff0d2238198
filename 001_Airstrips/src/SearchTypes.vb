''' <summary>
''' Two search kinds, by name and by abbreviation.
''' </summary>
Public Enum SearchTypes
	Name
	Abbreviation
End Enum
