Namespace Images

  ''' <summary>
  ''' a freehand line based on the user moving the mouse with the mouse button pressed
  ''' </summary>
  Public Class Freehand
    Inherits VectorImage

    ''' <summary>
    ''' freehand line based on the provided set of points
    ''' </summary>
    ''' <param name="stPoints">the points that will comprise the line</param>
    Public Sub New(ByVal stPoints() As Point)
      ' The points are normalised and their top-left becomes Translation.
      MyBase.New(stPoints)
    End Sub

    Protected Overrides Sub OnPaintContents(ByVal objGraphics As System.Drawing.Graphics, ByVal objPaintArgs As PaintArgs)
      ' Each segment joins consecutive points in the order captured. The stroke is left open.
      objGraphics.DrawLines(objPaintArgs.LinePen, TransformedPoints())
    End Sub

    Public Overrides Function Copy() As Image
      Dim objFreehand As Freehand

      ' The base constructor copies the points before shifting them, so the copy does not share
      ' this image's array.
      objFreehand = New Freehand(Me.Points)
      CopyFormattingTo(objFreehand)

      Return objFreehand
    End Function

    Public Overrides ReadOnly Property CanFill() As Boolean
      Get
        Return False
      End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
      Get
        Return "Freehand"
      End Get
    End Property

  End Class

End Namespace
