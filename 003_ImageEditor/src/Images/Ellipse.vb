Namespace Images

  ''' <summary>
  ''' a vector based ellipse, best defined by the use of its bounding box
  ''' </summary>
  Public Class Ellipse
    Inherits VectorImage

    ''' <summary>
    ''' create a new ellipse object to fit into the specified rectangle
    ''' </summary>
    ''' <param name="stBounds">the rectangle that the ellipse will fit into as its bounding box</param>
    Public Sub New(ByVal stBounds As System.Drawing.Rectangle)
      MyBase.New(stBounds)
    End Sub

    ''' <summary>
    ''' create a new ellipse with the specified points.  Usually called from the copy method
    ''' </summary>
    ''' <param name="stPoints">an array of points that specify the bounding box of the image</param>
    Private Sub New(ByVal stPoints() As Point)
      MyBase.New(stPoints)
    End Sub


    ''' <summary>
    ''' Draws a closed curve through the midpoints of the four sides of the untransformed box. Those
    ''' four points are then transformed, so scaling, rotation and zoom apply to the ellipse.
    ''' </summary>
    Protected Overrides Sub OnPaintContents(ByVal objGraphics As System.Drawing.Graphics, ByVal objPaintArgs As PaintArgs)
      Dim stCenter As Point
      Dim stPoints() As Point

      'sets center to the centre of the bounding box then calculates the edges by finding the point
      'making up each side of the bounding box and getting its center point.
      stCenter = RectangleCenter(CalculateBounds(Me.Points))

      ' Relies on the clockwise order of CreatePointsFromRectangle: 0 top-left, 1 top-right, 2
      ' bottom-right, 3 bottom-left. Example: a 100x60 box at (0,0) gives (50,0), (100,30),
      ' (50,60) and (0,30).
      stPoints = New Point() {New Point(stCenter.X, Me.Points(0).Y), New Point(Me.Points(1).X, stCenter.Y), _
                              New Point(stCenter.X, Me.Points(2).Y), New Point(Me.Points(3).X, stCenter.Y)}

      TransformPoints(stPoints)

      ' The fill uses the same tension of 0.8 so that it matches the outline. FillClosedCurve
      ' takes the fill mode before the tension, unlike DrawClosedCurve.
      ' The fill goes first, so the outline is drawn whole over it.
      If objPaintArgs.FillBrushEnabled Then
        objGraphics.FillClosedCurve(objPaintArgs.FillBrush, stPoints, Drawing2D.FillMode.Alternate, 0.8F)
      End If
      objGraphics.DrawClosedCurve(objPaintArgs.LinePen, stPoints, 0.8F, Drawing2D.FillMode.Alternate)
    End Sub

    Public Overrides Function Copy() As Image
      Dim objEllipse As Ellipse

      ' The stored points are already normalised. Position, scale and rotation reach the copy
      ' through CopyFormattingTo.
      objEllipse = New Ellipse(Me.Points)
      CopyFormattingTo(objEllipse)

      Return objEllipse
    End Function

    Public Overrides ReadOnly Property CanFill() As Boolean
      Get
        Return True
      End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
      Get
        Return "Ellipse"
      End Get
    End Property

  End Class

End Namespace
