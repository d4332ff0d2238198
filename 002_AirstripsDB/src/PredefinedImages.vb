' Fixed palette of the pictures a user can place on an airstrip diagram. All of them are built
' once in the constructor into one list, which the indexer, Count and enumeration read in
' insertion order. The four airstrip surfaces are also kept in typed fields so other code can
' reach them by kind, with bitumen as the default.
Imports ImageEditor.Images

Public Class PredefinedImages
    Implements IEnumerable(Of ImageEditor.Images.PredefinedImage)

    ''' <summary>
    ''' The insertion order below is the order Item and enumeration return.
    ''' </summary>
    Private pobjImages As New List(Of PredefinedImage)
    ''' <summary>
    ''' These fields point to the same instances held in the list, not to copies.
    ''' </summary>
    Private pobjAirstripBitumen As AirstripBitumen
    Private pobjAirstripRoadbase As AirstripRoadbase
    Private pobjAirstripGrass As AirstripGrass
    Private pobjAirstripNaturalEarth As AirstripNaturalEarth

    Friend Sub New()
        pobjAirstripBitumen = New AirstripBitumen
        pobjImages.Add(pobjAirstripBitumen)

        pobjAirstripRoadbase = New AirstripRoadbase
        pobjImages.Add(pobjAirstripRoadbase)

        pobjAirstripGrass = New AirstripGrass
        pobjImages.Add(pobjAirstripGrass)

        pobjAirstripNaturalEarth = New AirstripNaturalEarth
        pobjImages.Add(pobjAirstripNaturalEarth)

        ' The remaining symbols are added only to the list, with no typed access.
        pobjImages.Add(New Windsock)
        pobjImages.Add(New TelephonePole)
        pobjImages.Add(New Hangar)
        pobjImages.Add(New Building)
        pobjImages.Add(New Tree)
        pobjImages.Add(New PineTree)
        pobjImages.Add(New Hills)
        pobjImages.Add(New RailroadShort)
        pobjImages.Add(New RailroadMedium)
        pobjImages.Add(New RailroadLong)
        pobjImages.Add(New Windmill)
        pobjImages.Add(New NorthArrow)
    End Sub


    ''' <summary>
    ''' Default airstrip picture; it returns the shared bitumen instance itself.
    ''' </summary>
    Public ReadOnly Property AirstripDefault() As AirstripImage
        Get
            Return pobjAirstripBitumen
        End Get
    End Property

    Friend ReadOnly Property AirstripBitumen() As AirstripBitumen
        Get
            Return pobjAirstripBitumen
        End Get
    End Property

    Friend ReadOnly Property AirstripNaturalEarth() As AirstripNaturalEarth
        Get
            Return pobjAirstripNaturalEarth
        End Get
    End Property

    Friend ReadOnly Property AirstripRoadbase() As AirstripRoadbase
        Get
            Return pobjAirstripRoadbase
        End Get
    End Property

    Friend ReadOnly Property AirstripGrass() As AirstripGrass
        Get
            Return pobjAirstripGrass
        End Get
    End Property

    ''' <summary>
    ''' Zero-based; an index outside 0 to Count - 1 throws ArgumentOutOfRangeException from the
    ''' list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As ImageEditor.Images.PredefinedImage
        Get
            Return pobjImages.Item(intIndex)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return pobjImages.Count
        End Get
    End Property

    ''' <summary>
    ''' Kept private, so the palette is enumerated through the interface, for example by For Each.
    ''' </summary>
    Private Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of PredefinedImage) Implements System.Collections.Generic.IEnumerable(Of PredefinedImage).GetEnumerator
        Return pobjImages.GetEnumerator
    End Function

    Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pobjImages.GetEnumerator()
    End Function

End Class
