' Provides a windsock symbol as a metafile image loaded from Windsock.emf and scaled to 40%, which
' can be copied along with its formatting.
Imports ImageEditor.Images

Public Class Windsock
    Inherits MetaFile

    Friend Sub New()
        MyBase.New(MetaFile.Load("Windsock.emf"))
        Scale(0.4!, 0.4!)
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Windsock"
        End Get
    End Property

    Public Overrides Function Copy() As ImageEditor.Images.Image
        ' A new Windsock reloads and rescales the file before the formatting is copied onto it.
        Dim objCopy As New Windsock
        CopyFormattingTo(objCopy)
        Return objCopy
    End Function
End Class
