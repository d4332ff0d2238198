''' <summary>
''' Records image deletions, creations and resizes as items on a last-in, first-out stack, so the
''' most recent change is reversed first. Each recording method wraps the workspace and the affected
''' images in an item subclass and pushes it. Undo pops the top item, lets it reverse its own change
''' against the workspace's image collection or the images' scale, then invalidates the workspace.
''' Description reads the top item without removing it, and Clear drops all history. Callers should
''' check CanUndo before calling Undo, because undoing an empty history throws.
''' </summary>
Friend Class UndoHistory

    Private pobjHistory As Stack(Of UndoHistoryItem) = New Stack(Of UndoHistoryItem)
    Private pobjWorkspace As Workspace

    Friend Sub New(ByVal objWorkspace As Workspace)
        pobjWorkspace = objWorkspace
    End Sub

    Public Sub ImagesDeleted(ByVal objImages() As Images.Image)
        ' Empty arrays push nothing, so no undo step appears for a delete that removed no images.
        If objImages.Length > 0 Then pobjHistory.Push(New UndoHistory.UndoDeleteImages(pobjWorkspace, objImages))
    End Sub

    Public Sub ImageCreated(ByVal objImage As Images.Image)
        ' Unlike the array versions, this always pushes an item, wrapping the single image in a
        ' one-element array.
        pobjHistory.Push(New UndoHistory.UndoCreateImages(pobjWorkspace, New Images.Image() {objImage}))
    End Sub

    Public Sub ImagesCreated(ByVal objImages() As Images.Image)
        If objImages.Length > 0 Then pobjHistory.Push(New UndoHistory.UndoCreateImages(pobjWorkspace, objImages))
    End Sub

    Public Sub ImagesSized(ByVal objImages() As Images.Image)
        ' The item saves each image's current ScaleX and ScaleY when it is built, so this must be
        ' called before the images are resized, or undo would restore the new size.
        If objImages.Length > 0 Then pobjHistory.Push(New UndoHistory.UndoSizeImages(pobjWorkspace, objImages))
    End Sub

    Public Sub Clear()
        pobjHistory.Clear()
    End Sub

    Public Sub Undo()
        ' Undo on an empty history is an error rather than a no-op.
        If Not Me.CanUndo Then Throw New MethodAccessException("Cannot undo")
        ' Pop removes the item before it runs, so an item that throws during Execute is still gone
        ' from the history.
        pobjHistory.Pop.Execute()
        ' Invalidate runs after the change is reversed, so the workspace redraws the restored
        ' state.
        pobjWorkspace.Invalidate()
    End Sub

    Public ReadOnly Property Description() As String
        Get
            If Me.CanUndo Then
                ' This adds a prefix to the top item's text, for example "Undo " plus "Delete "
                ' plus the image descriptions.
                Return "Undo " & pobjHistory.Peek.Description
            Else
                Return "Cannot Undo"
            End If
        End Get
    End Property

    Public ReadOnly Property CanUndo() As Boolean
        Get
            Return pobjHistory.Count > 0
        End Get
    End Property

#Region "UndoHistoryItems"

    Private MustInherit Class UndoHistoryItem
        Private pobjWorkspace As Workspace

        Public Sub New(ByVal objWorkspace As Workspace)
            If objWorkspace Is Nothing Then Throw New ArgumentNullException
            pobjWorkspace = objWorkspace
        End Sub

        Protected ReadOnly Property Workspace() As Workspace
            Get
                Return pobjWorkspace
            End Get
        End Property

        Public MustOverride Sub Execute()

        Public MustOverride ReadOnly Property Description() As String

        ''' <summary>
        ''' Builds one description per distinct runtime image type. For example, two images of type
        ''' A and one of type B give "descA, descB".
        ''' </summary>
        Protected Function GetImagesDescriptionList(ByVal objImages() As Images.Image) As String
            Dim objDescriptions As List(Of Type) = New List(Of Type)
            Dim strDesc As String = String.Empty
            For Each objImage As Images.Image In objImages
                If Not objDescriptions.Contains(objImage.GetType) Then
                    strDesc = strDesc & objImage.Description & ", "
                    objDescriptions.Add(objImage.GetType)
                End If
            Next
            ' Trim removes the trailing ", " added after the last entry. It also strips commas or
            ' spaces at either end of the descriptions themselves.
            Return strDesc.Trim(" "c, ","c)
        End Function
    End Class

    Private Class UndoDeleteImages : Inherits UndoHistoryItem

        Private pobjImages() As Images.Image

        Public Sub New(ByVal objWorkspace As Workspace, ByVal objImages() As Images.Image)
            MyBase.New(objWorkspace)
            If objImages Is Nothing Then Throw New ArgumentNullException
            ' The caller's array reference is kept, not copied. Later changes to that array
            ' therefore change what undo restores.
            pobjImages = objImages
        End Sub

        Public Overloads Overrides ReadOnly Property Description() As String
            Get
                Return "Delete " & GetImagesDescriptionList(pobjImages)
            End Get
        End Property

        Public Overloads Overrides Sub Execute()
            For Each objImage As Images.Image In pobjImages
                ' Undoing a delete puts the same image objects back into the workspace in array
                ' order.
                Workspace.Images.Add(objImage)
            Next
        End Sub
    End Class

    Private Class UndoCreateImages : Inherits UndoHistoryItem

        Private pobjImages() As Images.Image

        Public Sub New(ByVal objWorkspace As Workspace, ByVal objImages() As Images.Image)
            MyBase.New(objWorkspace)
            If objImages Is Nothing Then Throw New ArgumentNullException
            pobjImages = objImages
        End Sub

        Public Overloads Overrides ReadOnly Property Description() As String
            Get
                Return "Create " & GetImagesDescriptionList(pobjImages)
            End Get
        End Property

        Public Overloads Overrides Sub Execute()
            For Each objImage As Images.Image In pobjImages
                ' Undoing a create removes exactly the recorded image objects from the workspace.
                Workspace.Images.Remove(objImage)
            Next
        End Sub
    End Class

    Private Class UndoSizeImages : Inherits UndoHistoryItem

        ''' <summary>
        ''' Holds one image together with the scale it had when the size item was built.
        ''' </summary>
        Private Class ImageOriginalSize
            Private pdblScaleX As Double
            Private pdblScaleY As Double
            Private pobjImage As Images.Image

            Public Sub New(ByVal objImage As Images.Image)
                pobjImage = objImage
                pdblScaleX = objImage.ScaleX
                pdblScaleY = objImage.ScaleY
            End Sub

            Public Sub RestoreSize()
                pobjImage.ScaleX = pdblScaleX
                pobjImage.ScaleY = pdblScaleY
            End Sub

        End Class

        Dim pobjImagesToSize As List(Of ImageOriginalSize) = New List(Of ImageOriginalSize)
        Dim pobjImages() As Images.Image


        Public Sub New(ByVal objWorkspace As Workspace, ByVal objImages() As Images.Image)
            MyBase.new(objWorkspace)
            If objImages Is Nothing Then Throw New ArgumentNullException
            ' This array is kept only to build the description. The saved sizes drive Execute.
            pobjImages = objImages
            For Each objImage As Images.Image In pobjImages
                pobjImagesToSize.Add(New ImageOriginalSize(objImage))
            Next
        End Sub

        Public Overrides ReadOnly Property Description() As String
            Get
                Return "Size " & GetImagesDescriptionList(pobjImages)
            End Get
        End Property

        Public Overloads Overrides Sub Execute()
            For Each objImageSize As ImageOriginalSize In pobjImagesToSize
                objImageSize.RestoreSize()
            Next
        End Sub
    End Class

#End Region

End Class
