Imports ImageEditor.Images

''' <summary>
''' Gray roadbase airstrip image whose numbers sit 25 units from each end; Copy builds a fresh
''' instance, then copies formatting onto it.
''' </summary>
Public Class AirstripRoadbase
    Inherits AirstripImage

    Public Sub New()
        ' Roadbase runway; its numbers sit 25 units from each end, in gray.
        MyBase.New(MetaFile.Load("AirstripRoadbase.emf"), 25, Drawing.Color.Gray)
    End Sub


    Public Overrides Function Copy() As Image
        ' The new instance reloads its own metafile through the constructor.
        Dim objNewRoadbase As New AirstripRoadbase
        MyBase.CopyFormattingTo(objNewRoadbase)
        Return objNewRoadbase
    End Function

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Airstrip Roadbase"
        End Get
    End Property
End Class
