' Places a predefined image on the workspace with a single left click, centred on the pointer. The
' workspace is first given a chance to supply a customised image through
' RaiseEventCustomizePaintImage, using the predefined image's source. The placed image is added to
' the collection, becomes the selection and is recorded for undo. The toolbar then switches to the
' select/size tool. Mouse move, mouse up and key events do nothing.
Namespace Tools
    Public Class ImageTool
        Inherits Tool

#Region "Members"

        Private pobjIcon As Image = LoadResourceImage("draw.gif")
        Private pobjImage As Images.PredefinedImage
#End Region

#Region "Constructors"
        Protected Friend Sub New(ByVal objImage As Images.PredefinedImage)
            MyBase.New()
            ' The image is required because OnMouseDown reads its Size, Source and Copy.
            If objImage Is Nothing Then
                Throw New ArgumentNullException
            End If
            pobjImage = objImage
        End Sub
#End Region

#Region "Properties"

        Public Overrides ReadOnly Property AssociatedIcon() As System.Drawing.Image
            Get
                Return pobjIcon
            End Get
        End Property
        Protected Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return Windows.Forms.Cursors.Cross
            End Get
        End Property
        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Insert Image"
            End Get
        End Property
#End Region

#Region "Methods"

        Protected Friend Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        End Sub
        Protected Friend Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

        End Sub
        Protected Friend Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)

            If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
            Dim objImage As Images.Image
            ' Half the image size is subtracted from the click point so the click lands at the
            ' image's centre rather than at its top-left corner.
            Dim stLocation As Point = e.Location - CenterFromSize(pobjImage.Size)

            objImage = Workspace.RaiseEventCustomizePaintImage(pobjImage.Source)
            ' Nothing means no customised image was supplied, so the predefined image's Copy is
            ' placed instead.
            If objImage Is Nothing Then
                objImage = pobjImage.Copy
            End If

            objImage.Location = stLocation
            Workspace.Images.Add(objImage)
            ' The old selection is cleared before the new image is marked, so earlier selected
            ' images do not stay selected alongside it.
            Workspace.SelectedImages.Clear()
            objImage.IsSelected = True
            Workspace.UndoHistory.ImageCreated(objImage)
            Workspace.Toolbar.CurrentTool = New SelectPositionSizeTool
            Workspace.Invalidate()
        End Sub
        ''' <summary>
        ''' Halves each dimension, rounding .5 away from zero; for example, a 31x20 size gives
        ''' (16,10), so a click at (100,100) puts the top-left corner at (84,90).
        ''' </summary>
        Private Function CenterFromSize(ByVal stSize As Size) As Point
            Return New Point(CInt(Math.Round(stSize.Width / 2, MidpointRounding.AwayFromZero)), CInt(Math.Round(stSize.Height / 2, MidpointRounding.AwayFromZero)))
        End Function
        Protected Friend Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        End Sub
        Protected Friend Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)

        End Sub
#End Region

    End Class
End Namespace
