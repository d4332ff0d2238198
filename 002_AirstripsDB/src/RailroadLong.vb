' Long railroad symbol loaded from its metafile and shrunk to 30 percent on both axes; Copy builds
' a fresh RailroadLong and copies this one's formatting onto it.
Imports ImageEditor.Images

Public Class RailroadLong
    Inherits MetaFile

    Friend Sub New()
        MyBase.New(MetaFile.Load("RailroadLong.emf"))
        Scale(0.3, 0.3)
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Railroad (Long)"
        End Get
    End Property

    Public Overrides Function Copy() As Image
        Dim objNew As New RailroadLong()
        MyBase.CopyFormattingTo(objNew)
        Return objNew
    End Function

End Class
