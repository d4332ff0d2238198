' Medium railroad symbol loaded from its metafile and shrunk to 30 percent on both axes; Copy
' builds a fresh RailroadMedium and copies this one's formatting onto it.
Imports ImageEditor.Images

Public Class RailroadMedium
    Inherits MetaFile

    Friend Sub New()
        MyBase.New(MetaFile.Load("RailroadMedium.emf"))
        Scale(0.3, 0.3)
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Railroad (Medium)"
        End Get
    End Property

    Public Overrides Function Copy() As Image
        Dim objNew As New RailroadMedium()
        MyBase.CopyFormattingTo(objNew)
        Return objNew
    End Function

End Class
