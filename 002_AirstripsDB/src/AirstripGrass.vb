' Grass airstrip picture loaded from its metafile, with runway numbers inset 25 units and drawn
' white; Copy builds a fresh instance and copies this one's formatting onto it.
Imports ImageEditor.Images

Public Class AirstripGrass
    Inherits AirstripImage

    Public Sub New()
        MyBase.New(MetaFile.Load("AirstripGrass.emf"), 25, Drawing.Color.White)
    End Sub


    Public Overrides Function Copy() As Image
        Dim objNewGrass As New AirstripGrass
        MyBase.CopyFormattingTo(objNewGrass)
        Return objNewGrass
    End Function

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Airstrip Grass"
        End Get
    End Property
End Class
