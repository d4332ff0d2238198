''' <summary>
''' Cancellable import job: Start runs it, Cancel stops it, and events report percentage done and
''' typed messages.
''' </summary>
Public Interface IImporter
    Event PercentageCompleted(ByVal intPercentage As Integer)
    Event Progress(ByVal strProgressInformation As String, ByVal eType As ProgressType)
    Enum ProgressType
        Information = 0
        Warning
        [Error]
    End Enum
    Sub [Start]()
    Sub Cancel()
End Interface
