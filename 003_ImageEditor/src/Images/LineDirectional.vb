' Draws a line with a solid arrow head at its end point. The head is a fixed polygon with its tip
' at (0,0). It is turned by the line's angle and moved to the transformed end point.
Imports System.Drawing.Drawing2D

Namespace Images

  ''' <summary>
  ''' a directional line object that draws an arrow head based on degree of rotation
  ''' </summary>
  Public Class LineDirectional
    Inherits Line

    Private Sub New(ByVal stPoints() As Point)
      MyBase.New(stPoints)
    End Sub

    Public Sub New(ByVal stFrom As Point, ByVal stTo As Point)
      Me.New(New Point() {stFrom, stTo})
    End Sub

    Protected Overrides Sub OnPaintContents(ByVal objGraphics As System.Drawing.Graphics, ByVal objPaintArgs As PaintArgs)
      Dim stPoints() As Point
      Dim stArrow() As Point
      Dim dblV As Double
      Dim dblH As Double
      Dim objMatrix As Matrix
      Dim sngAngle As Single

      stPoints = TransformedPoints()
      objGraphics.DrawLine(objPaintArgs.LinePen, stPoints(0), stPoints(1))
      ' The pen is switched to solid after the line is drawn, so the head is solid even when the
      ' line is dashed.
      objPaintArgs.LinePen.DashStyle = DashStyle.Solid

      'an arrow head
      stArrow = New Point() {New Point(0, 0), New Point(5, 11), New Point(0, 8), New Point(-5, 11), New Point(0, 0)}
      objMatrix = New Matrix

      dblH = stPoints(1).X - stPoints(0).X
      dblV = stPoints(1).Y - stPoints(0).Y

      ' Atan(dH / dV) gives the angle from the vertical axis, in the range -90 to 90 degrees. For
      ' a line from (0,0) to (10,10), dH = 10 and dV = 10, so Atan(1) gives 45 degrees.
      sngAngle = RadiansToDegrees(CSng(Math.Atan(dblH / dblV)))
      ' A line whose ends coincide gives 0 / 0, which is NaN: its head points down.
      If Single.IsNaN(sngAngle) Then sngAngle = 0

      ' Atan covers only half a turn, so an end at or below the start is turned by a further 180
      ' degrees. The 45 degrees above becomes 225, and a level line with dH = 10 gives 90 + 180 =
      ' 270.
      If dblV >= 0 Then sngAngle += 180

      objMatrix.Rotate(-sngAngle, MatrixOrder.Append)
      objMatrix.Translate(stPoints(1).X, stPoints(1).Y, MatrixOrder.Append)

      objGraphics.Transform = objMatrix
      objGraphics.DrawPolygon(objPaintArgs.LinePen, stArrow)
      ' The head is outlined and then filled with the line's own brush.
      objGraphics.FillPolygon(objPaintArgs.LineBrush, stArrow)
      objMatrix.Dispose()

    End Sub

    Public Overrides Function Copy() As Image
      Dim objLine As LineDirectional

      objLine = New LineDirectional(Me.Points)
      CopyFormattingTo(objLine)

      Return objLine
    End Function

    Public Overrides ReadOnly Property Description() As String
      Get
        Return "Arrowed Line"
      End Get
    End Property

  End Class


End Namespace
