' Pine tree symbol loaded from its metafile and shrunk to 40 percent on both axes; Copy builds a
' fresh PineTree and copies this one's formatting onto it.
Imports ImageEditor.Images

Public Class PineTree
    Inherits MetaFile

    Friend Sub New()
        MyBase.New(MetaFile.Load("PineTree.emf"))
        Scale(0.4, 0.4)
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Pine Tree"
        End Get
    End Property

    Public Overrides Function Copy() As Image
        Dim objNew As New PineTree()
        MyBase.CopyFormattingTo(objNew)
        Return objNew
    End Function

End Class
