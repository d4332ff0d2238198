Namespace Images

  ''' <summary>
  ''' Create a triangle shape as a new image
  ''' </summary>
  Public Class Triangle
    Inherits VectorImage

    ''' <summary>
    ''' create a new triangle object based on an array of points
    ''' </summary>
    ''' <param name="stPoints">3 points that form a triangle</param>
    ''' <remarks>Variation of the triangle is possible by varying the top point in the points array.  The top point need not be in the middle, 
    ''' triangle need not be pointing upwards</remarks>
    Private Sub New(ByVal stPoints() As Point)
      ' The points are normalised so their top-left is (0,0). Their order is the order the
      ' polygon's edges are drawn in.
      MyBase.New(stPoints)
    End Sub

    ''' <summary>
    ''' create a new upward pointing triangle that fills the given bounds
    ''' </summary>
    ''' <param name="stBounds">the bounding rectangle of the triangle; the top point is in the middle of its top edge</param>
    Public Sub New(ByVal stBounds As System.Drawing.Rectangle)
      Me.New(New Point() {New Point(stBounds.Left + stBounds.Width \ 2, stBounds.Top), _
                          New Point(stBounds.Right, stBounds.Bottom), New Point(stBounds.Left, stBounds.Bottom)})
    End Sub

    Protected Overrides Sub OnPaintContents(ByVal objGraphics As System.Drawing.Graphics, ByVal objPaintArgs As PaintArgs)
      Dim stPoints() As Point

      stPoints = TransformedPoints()
      ' The fill goes first, so the outline is drawn whole over it.
      If objPaintArgs.FillBrushEnabled Then
        objGraphics.FillPolygon(objPaintArgs.FillBrush, stPoints)
      End If

      ' DrawPolygon closes the shape back to the first point, so three points are enough.
      objGraphics.DrawPolygon(objPaintArgs.LinePen, stPoints)
    End Sub

    Public Overrides Function Copy() As Image
      Dim objTriangle As Triangle

      ' Uses the normalised points. Position, scale and rotation come through CopyFormattingTo.
      objTriangle = New Triangle(Me.Points)
      CopyFormattingTo(objTriangle)

      Return objTriangle
    End Function

    Public Overrides ReadOnly Property CanFill() As Boolean
      Get
        Return True
      End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
      Get
        Return "Triangle"
      End Get
    End Property
  End Class


End Namespace
