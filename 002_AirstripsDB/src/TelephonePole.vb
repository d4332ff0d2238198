' Telephone pole symbol loaded from its metafile and shrunk to half size on both axes; Copy builds
' a fresh TelephonePole and copies this one's formatting onto it.
Imports ImageEditor.Images

Public Class TelephonePole
    Inherits MetaFile

    Friend Sub New()
        MyBase.New(MetaFile.Load("TelephonePole.emf"))
        Scale(0.5, 0.5)
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Telephone Pole"
        End Get
    End Property

    Public Overrides Function Copy() As Image
        Dim objNew As New TelephonePole()
        MyBase.CopyFormattingTo(objNew)
        Return objNew
    End Function
End Class
