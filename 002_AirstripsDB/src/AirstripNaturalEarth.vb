' Natural earth airstrip picture loaded from its metafile, with runway numbers inset 25 units and
' drawn black; Copy builds a fresh instance and copies this one's formatting onto it.
Imports ImageEditor.Images
Public Class AirstripNaturalEarth
    Inherits AirstripImage

    Public Sub New()
        MyBase.New(MetaFile.Load("AirstripNaturalEarth.emf"), 25, Drawing.Color.Black)
    End Sub


    Public Overrides Function Copy() As Image
        Dim objNewEarth As New AirstripNaturalEarth
        MyBase.CopyFormattingTo(objNewEarth)
        Return objNewEarth
    End Function

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Airstrip Natural Earth"
        End Get
    End Property
End Class
