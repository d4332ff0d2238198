' Draws a straight segment between two points. The constructors hand the points to VectorImage,
' painting maps them through the image's scale, rotation, zoom and translation, and copying
' rebuilds the line from its stored points.
Namespace Images

  ''' <summary>
  ''' a simple line drawn between 2 points
  ''' </summary>
  Public Class Line
    Inherits VectorImage

    Protected Sub New(ByVal stPoints() As Point)
      MyBase.New(stPoints)
    End Sub

    Public Sub New(ByVal stFrom As Point, ByVal stTo As Point)
      Me.New(New Point() {stFrom, stTo})
    End Sub

    Protected Overrides Sub OnPaintContents(ByVal objGraphics As System.Drawing.Graphics, ByVal objPaintArgs As PaintArgs)
      Dim stPoints() As Point

      stPoints = TransformedPoints()
      objGraphics.DrawLine(objPaintArgs.LinePen, stPoints(0), stPoints(1))
    End Sub

    Public Overrides Function Copy() As Image
      Dim objLine As Line

      ' Me.Points are stored with their top-left at (0,0), and CopyFormattingTo copies
      ' Translation, which puts the copy back in place.
      objLine = New Line(Me.Points)
      CopyFormattingTo(objLine)

      Return objLine
    End Function

    Public Overrides ReadOnly Property CanFill() As Boolean
      Get
        Return False
      End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
      Get
        Return "Line"
      End Get
    End Property


  End Class

End Namespace
