' Hills symbol loaded from its metafile and shrunk to 40 percent on both axes; Copy builds a fresh
' Hills and copies this one's formatting onto it.
Imports ImageEditor.Images

Public Class Hills
    Inherits MetaFile

    Friend Sub New()
        MyBase.New(MetaFile.Load("Hills.emf"))
        Scale(0.4, 0.4)
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Hills"
        End Get
    End Property

    Public Overrides Function Copy() As Image
        Dim objNew As New Hills()
        MyBase.CopyFormattingTo(objNew)
        Return objNew
    End Function

End Class
