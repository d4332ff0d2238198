' Short railroad symbol loaded from its metafile and shrunk to 30 percent on both axes; Copy
' builds a fresh RailroadShort and copies this one's formatting onto it.
Imports ImageEditor.Images

Public Class RailroadShort
    Inherits MetaFile

    Friend Sub New()
        MyBase.New(MetaFile.Load("RailroadShort.emf"))
        Scale(0.3, 0.3)
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Railroad (Short)"
        End Get
    End Property

    Public Overrides Function Copy() As Image
        Dim objNew As New RailroadShort()
        MyBase.CopyFormattingTo(objNew)
        Return objNew
    End Function

End Class
