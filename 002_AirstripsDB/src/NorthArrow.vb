' North arrow symbol loaded from its metafile and shrunk to 70 percent on both axes; Copy builds a
' fresh NorthArrow and copies this one's formatting onto it.
Imports ImageEditor.Images

Public Class NorthArrow
    Inherits MetaFile

    Friend Sub New()
        MyBase.New(MetaFile.Load("NorthArrow.emf"))
        Scale(0.7, 0.7)
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "North Arrow"
        End Get
    End Property

    Public Overrides Function Copy() As Image
        Dim objNew As New NorthArrow()
        MyBase.CopyFormattingTo(objNew)
        Return objNew
    End Function

End Class
