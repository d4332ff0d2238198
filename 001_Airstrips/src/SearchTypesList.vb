' Maps the Name and Abbreviation search types to matching description strings.
Imports Airstrips.Generic

Class SearchTypesList
  Inherits EnumDescriptions(Of SearchTypes)

  Public Sub New()
    MyBase.Add(SearchTypes.Name, "Name")
    MyBase.Add(SearchTypes.Abbreviation, "Abbreviation")
  End Sub

End Class
