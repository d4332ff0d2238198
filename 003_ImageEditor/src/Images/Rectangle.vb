Namespace Images

  ''' <summary>
  ''' a vector image based on a rectangle shape
  ''' </summary>
  Public Class Rectangle
    Inherits VectorImage

    ''' <summary>
    ''' create a new rectangle object of the specified size
    ''' </summary>
    ''' <param name="stBounds">a rectangle defining the bounds of the image</param>
    Public Sub New(ByVal stBounds As System.Drawing.Rectangle)
      MyBase.New(stBounds)
    End Sub

    ''' <summary>
    ''' create a new rectangle object based on the specified set of points 
    ''' </summary>
    ''' <param name="stPoints">an array of points specifying the corners of this image</param>
    Private Sub New(ByVal stPoints() As Point)
      MyBase.New(stPoints)
    End Sub

    ''' <summary>
    ''' The transformed corners are drawn as a polygon, so a rotated rectangle keeps its angle.
    ''' </summary>
    Protected Overrides Sub OnPaintContents(ByVal objGraphics As System.Drawing.Graphics, ByVal objPaintArgs As PaintArgs)
      Dim stPoints() As Point

      stPoints = TransformedPoints()
      If objPaintArgs.FillBrushEnabled Then
        ' The fill is painted before the outline, so the outline is drawn whole over it.
        objGraphics.FillPolygon(objPaintArgs.FillBrush, stPoints)
      End If
      objGraphics.DrawPolygon(objPaintArgs.LinePen, stPoints)

    End Sub

    Public Overrides ReadOnly Property CanFill() As Boolean
      Get
        Return True
      End Get
    End Property

    Public Overrides Function Copy() As Image
      Dim objRectangle As Rectangle

      ' The stored points are already normalised. Translation, scale and rotation come across
      ' through CopyFormattingTo.
      objRectangle = New Rectangle(Me.Points)
      CopyFormattingTo(objRectangle)

      Return objRectangle
    End Function

    Public Overrides ReadOnly Property Description() As String
      Get
        Return "Rectangle"
      End Get
    End Property
  End Class

End Namespace
