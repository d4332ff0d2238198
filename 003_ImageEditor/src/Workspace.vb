''' <summary>
''' The drawing surface. It holds the images, the selection and the undo history, paints the
''' images and passes mouse and key input to the current tool of its toolbar.
''' </summary>
Public Class Workspace
    Inherits UserControl

#Region "Members"

    ''' <summary>
    ''' The largest report bitmap; bigger drawings are cropped to it.
    ''' </summary>
    Private Const pcintReportBitmapMaxWidth As Integer = 2000
    Private Const pcintReportBitmapMaxHeight As Integer = 2000

    Private WithEvents pobjImages As ImageEditor.Images.Images
    Private pobjSelectedImages As ImageEditor.Images.SelectedImages
    Private pobjUndoHistory As UndoHistory
    Private psngZoomLevel As Single = 1
    Private pobjToolbar As Tools.Toolbar
    Private pobjCurrentTool As Tools.Tool
#End Region

#Region "Events"

    Public Event ImageAdded(ByVal objImage As ImageEditor.Images.Image)
    Public Event ImageDeleted(ByVal objImage As ImageEditor.Images.Image)
    Public Event ImageMoved(ByVal objImage As ImageEditor.Images.Image)
    Public Event ImageSized(ByVal objImage As ImageEditor.Images.Image)
    Public Event ImageRotated(ByVal objImage As ImageEditor.Images.Image)
    Public Event ImageStyleChanged(ByVal objImage As ImageEditor.Images.Image)
    Public Event SelectedImagesChanged()
    ''' <summary>
    ''' Raised before the image tool inserts a predefined image; a handler may give the image
    ''' to insert instead of a copy of the tool's template.
    ''' </summary>
    Public Event CustomizePaintImage(ByVal objImage As System.Drawing.Image, ByRef objCustomizedImage As ImageEditor.Images.PredefinedImage)
#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()
        pobjImages = New ImageEditor.Images.Images(Me)
        pobjSelectedImages = New ImageEditor.Images.SelectedImages(Me)
        pobjUndoHistory = New UndoHistory(Me)
        DoubleBuffered = True
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' The images of this workspace in z-order, bottom first.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Images() As ImageEditor.Images.Images
        Get
            Return pobjImages
        End Get
    End Property

    ''' <summary>
    ''' The images currently selected.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SelectedImages() As ImageEditor.Images.SelectedImages
        Get
            Return pobjSelectedImages
        End Get
    End Property

    Friend ReadOnly Property UndoHistory() As UndoHistory
        Get
            Return pobjUndoHistory
        End Get
    End Property

    ''' <summary>
    ''' The factor every image's size and position is multiplied by when painted.
    ''' </summary>
    Public Property ZoomLevel() As Single
        Get
            Return psngZoomLevel
        End Get
        Set(ByVal Value As Single)
            psngZoomLevel = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The toolbar whose tools work on this workspace. Setting it hands the toolbar this
    ''' workspace, which makes the select tool current.
    ''' </summary>
    Public Property Toolbar() As Tools.Toolbar
        Get
            Return pobjToolbar
        End Get
        Set(ByVal Value As Tools.Toolbar)
            pobjToolbar = Value
            If pobjToolbar IsNot Nothing Then
                pobjToolbar.Workspace = Me
                ' Mono's PerformClick raises no ItemClicked, so the toolbar's click on its select
                ' tool may leave no tool current.
                If pobjCurrentTool Is Nothing Then pobjToolbar.CurrentTool = New Tools.SelectPositionSizeTool
            End If
        End Set
    End Property

    ''' <summary>
    ''' The tool that receives the mouse and key input; set through Toolbar.CurrentTool.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CurrentTool() As Tools.Tool
        Get
            Return pobjCurrentTool
        End Get
        Set(ByVal Value As Tools.Tool)
            pobjCurrentTool = Value
            pobjCurrentTool.Workspace = Me
            Cursor = pobjCurrentTool.Cursor
        End Set
    End Property
#End Region

#Region "Painting"

    ''' <summary>
    ''' Paints the images in z-order, then the grips of the selected ones.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        PaintImages(e.Graphics)
        For Each objImage As ImageEditor.Images.Image In pobjImages
            objImage.OnPaintHandles(e.Graphics)
        Next
    End Sub

    Private Sub PaintImages(ByVal objGraphics As Graphics)
        For Each objImage As ImageEditor.Images.Image In pobjImages
            objImage.OnPaint(objGraphics)
        Next
    End Sub
#End Region

#Region "Input"

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        Focus()
        If pobjCurrentTool IsNot Nothing Then
            pobjCurrentTool.OnMouseDown(e)
            Cursor = pobjCurrentTool.Cursor
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If pobjCurrentTool IsNot Nothing Then
            pobjCurrentTool.OnMouseMove(e)
            Cursor = pobjCurrentTool.Cursor
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If pobjCurrentTool IsNot Nothing Then
            pobjCurrentTool.OnMouseUp(e)
            Cursor = pobjCurrentTool.Cursor
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If pobjCurrentTool IsNot Nothing Then pobjCurrentTool.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)
        If pobjCurrentTool IsNot Nothing Then pobjCurrentTool.OnKeyUp(e)
    End Sub
#End Region

#Region "Event Raisers"

    Private Sub pobjImages_ImageAdded(ByVal objImage As ImageEditor.Images.Image) Handles pobjImages.ImageAdded
        RaiseEvent ImageAdded(objImage)
    End Sub

    Private Sub pobjImages_ImageDeleted(ByVal objImage As ImageEditor.Images.Image) Handles pobjImages.ImageDeleted
        RaiseEvent ImageDeleted(objImage)
    End Sub

    Friend Sub RaiseEventImageMoved(ByVal objImage As ImageEditor.Images.Image)
        RaiseEvent ImageMoved(objImage)
    End Sub

    Friend Sub RaiseEventImageSized(ByVal objImage As ImageEditor.Images.Image)
        RaiseEvent ImageSized(objImage)
    End Sub

    Friend Sub RaiseEventImageRotated(ByVal objImage As ImageEditor.Images.Image)
        RaiseEvent ImageRotated(objImage)
    End Sub

    ''' <summary>
    ''' Raises ImageStyleChanged for each selected image.
    ''' </summary>
    Friend Sub RaiseEventSelectedImagesStyleChanged()
        For Each objImage As ImageEditor.Images.Image In pobjSelectedImages
            RaiseEvent ImageStyleChanged(objImage)
        Next
    End Sub

    Friend Sub RaiseEventSelectedImagesChanged()
        RaiseEvent SelectedImagesChanged()
    End Sub

    ''' <summary>
    ''' Returns the image a CustomizePaintImage handler gives for objSource, or Nothing.
    ''' </summary>
    Friend Function RaiseEventCustomizePaintImage(ByVal objSource As System.Drawing.Image) As ImageEditor.Images.PredefinedImage
        Dim objCustomizedImage As ImageEditor.Images.PredefinedImage = Nothing
        RaiseEvent CustomizePaintImage(objSource, objCustomizedImage)
        Return objCustomizedImage
    End Function
#End Region

#Region "Commands"

    ''' <summary>
    ''' Removes the selected images, recorded for undo.
    ''' </summary>
    Public Sub SelectedImagesDelete()
        Dim objImages() As ImageEditor.Images.Image = pobjSelectedImages.ZOrderList()

        pobjUndoHistory.ImagesDeleted(objImages)
        For Each objImage As ImageEditor.Images.Image In objImages
            pobjImages.Remove(objImage)
        Next
        Invalidate()
    End Sub

    ''' <summary>
    ''' Reverses the last recorded action, if any.
    ''' </summary>
    Public Sub Undo()
        If pobjUndoHistory.CanUndo Then pobjUndoHistory.Undo()
    End Sub

    ''' <summary>
    ''' Turns the selected images back to no rotation.
    ''' </summary>
    Public Sub UnRotateSelectedImages()
        For Each objImage As ImageEditor.Images.Image In pobjSelectedImages.ZOrderList()
            objImage.Rotation = 0
            RaiseEvent ImageRotated(objImage)
        Next
        Invalidate()
    End Sub

    ''' <summary>
    ''' Fills objMenu with the workspace commands: Undo, Delete, Select All, the z-order
    ''' commands and Remove Rotation.
    ''' </summary>
    Public Sub AttachDropDownMenuTo(ByVal objMenu As ToolStripMenuItem)
        With objMenu.DropDownItems
            .Add("&Undo", Nothing, AddressOf mnuUndo_Click)
            .Add("&Delete", Nothing, AddressOf mnuDelete_Click)
            .Add(New ToolStripSeparator)
            .Add("Select &All", Nothing, AddressOf mnuSelectAll_Click)
            .Add(New ToolStripSeparator)
            .Add("Bring to &Front", Nothing, AddressOf mnuBringToFront_Click)
            .Add("Bring &Forward", Nothing, AddressOf mnuBringForward_Click)
            .Add("Send &Backwards", Nothing, AddressOf mnuSendBackwards_Click)
            .Add("Send to Bac&k", Nothing, AddressOf mnuSendToBack_Click)
            .Add(New ToolStripSeparator)
            .Add("&Remove Rotation", Nothing, AddressOf mnuRemoveRotation_Click)
        End With
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As EventArgs)
        Undo()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
        SelectedImagesDelete()
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        pobjImages.SelectAll()
        Invalidate()
    End Sub

    Private Sub mnuBringToFront_Click(ByVal sender As Object, ByVal e As EventArgs)
        pobjSelectedImages.BringToFront()
        Invalidate()
    End Sub

    Private Sub mnuBringForward_Click(ByVal sender As Object, ByVal e As EventArgs)
        pobjSelectedImages.BringForward()
        Invalidate()
    End Sub

    Private Sub mnuSendBackwards_Click(ByVal sender As Object, ByVal e As EventArgs)
        pobjSelectedImages.SendBackwards()
        Invalidate()
    End Sub

    Private Sub mnuSendToBack_Click(ByVal sender As Object, ByVal e As EventArgs)
        pobjSelectedImages.SendToBack()
        Invalidate()
    End Sub

    Private Sub mnuRemoveRotation_Click(ByVal sender As Object, ByVal e As EventArgs)
        UnRotateSelectedImages()
    End Sub
#End Region

#Region "Report"

    ''' <summary>
    ''' The bitmap CreateReportBitmap made, and whether it was cut to the maximum size.
    ''' </summary>
    Public Class CreateReportBitmapResult
        Private pobjBitmap As System.Drawing.Image
        Private pbBitmapIsCropped As Boolean

        Friend Sub New(ByVal objBitmap As System.Drawing.Image, ByVal bBitmapIsCropped As Boolean)
            pobjBitmap = objBitmap
            pbBitmapIsCropped = bBitmapIsCropped
        End Sub

        Public ReadOnly Property Bitmap() As System.Drawing.Image
            Get
                Return pobjBitmap
            End Get
        End Property

        Public ReadOnly Property BitmapIsCropped() As Boolean
            Get
                Return pbBitmapIsCropped
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Paints every image, without grips, onto a new white bitmap that covers their bounds. A
    ''' drawing larger than the maximum keeps its top-left part and is flagged as cropped.
    ''' </summary>
    Public Function CreateReportBitmap() As CreateReportBitmapResult
        Dim stBounds As System.Drawing.Rectangle = New System.Drawing.Rectangle(0, 0, 0, 0)
        Dim bCropped As Boolean
        Dim objBitmap As System.Drawing.Bitmap
        Dim objGraphics As Graphics
        Dim objContainer As Drawing2D.GraphicsContainer

        For intIndex As Integer = 0 To pobjImages.Count - 1
            If intIndex = 0 Then
                stBounds = pobjImages(intIndex).Bounds
            Else
                stBounds = System.Drawing.Rectangle.Union(stBounds, pobjImages(intIndex).Bounds)
            End If
        Next
        ' One pixel more each way, as outlines are drawn on the pixels at Right and Bottom.
        stBounds.Width += 1
        stBounds.Height += 1

        bCropped = stBounds.Width > pcintReportBitmapMaxWidth Or stBounds.Height > pcintReportBitmapMaxHeight
        objBitmap = New System.Drawing.Bitmap(Math.Min(stBounds.Width, pcintReportBitmapMaxWidth), Math.Min(stBounds.Height, pcintReportBitmapMaxHeight))
        objGraphics = Graphics.FromImage(objBitmap)
        objGraphics.Clear(Color.White)
        ' The images set their own transforms; inside a container those are applied after the
        ' shift that puts the bounds' corner at the bitmap's origin.
        objGraphics.TranslateTransform(-stBounds.Left, -stBounds.Top)
        objContainer = objGraphics.BeginContainer()
        PaintImages(objGraphics)
        objGraphics.EndContainer(objContainer)
        objGraphics.Dispose()

        Return New CreateReportBitmapResult(objBitmap, bCropped)
    End Function
#End Region

End Class
