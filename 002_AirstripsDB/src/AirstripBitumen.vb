' Bitumen airstrip picture loaded from its metafile, with runway numbers inset 50 units and,
' through the two-argument base constructor, drawn white.
Imports ImageEditor.Images

Public Class AirstripBitumen
    Inherits AirstripImage

    Public Sub New()
        MyBase.New(MetaFile.Load("AirstripBitumen.emf"), 50)
    End Sub


    Public Overrides Function Copy() As Image
        ' Copy builds a fresh instance, which reloads the metafile, then copies this one's
        ' formatting onto it.
        Dim objNewBitumen As New AirstripBitumen
        MyBase.CopyFormattingTo(objNewBitumen)
        Return objNewBitumen
    End Function

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Airstrip Bitumen"
        End Get
    End Property
End Class
