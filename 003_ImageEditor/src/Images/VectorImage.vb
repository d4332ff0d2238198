Imports System.Drawing.Drawing2D

Namespace Images

  ''' <summary>
  ''' A vector image is an image that consists of points and drawing instructions.  Usually these instructions are some kind
  ''' of shape.
  ''' </summary>
  Public MustInherit Class VectorImage
    Inherits Image

    ''' <summary>
    ''' Points are stored shifted so their bounding box starts at (0,0). The offset removed from
    ''' them is kept in Translation.
    ''' </summary>
    Private pstPoints() As Point


    ''' <summary>
    ''' initialise a new instance where the specified rectangle will form the image's bounding box
    ''' </summary>
    ''' <param name="stBounds">the bounding rectangle of the image</param>
    Protected Sub New(ByVal stBounds As System.Drawing.Rectangle)
      MyBase.New()
      Initialize(CreatePointsFromRectangle(stBounds))
    End Sub

    ''' <summary>
    ''' Initialize a new instance using the specified image points
    ''' </summary>
    ''' <param name="stPoints">an array of points forming lines/curves that make up the image</param>
    ''' <remarks>The points will be translated so that the new location of the top-left most point is
    ''' Point (0,0)</remarks>
    Protected Sub New(ByVal stPoints() As Point)
      MyBase.New()
      Initialize(stPoints)
    End Sub

    ''' <summary>
    ''' Moves the top-left of the points' bounds to (0,0) and puts that offset into Translation, so
    ''' the drawn position does not change. Example: points (10,20) and (30,50) are stored as (0,0)
    ''' and (20,30), with Translation (10,20).
    ''' </summary>
    Private Sub Initialize(ByVal stPoints() As Point)
      Dim stNewLocation As Point

      ' With an empty array, both coordinates of the corner stay at Int32.MaxValue.
      stNewLocation = TopLeftCorner(stPoints)
      Me.pstPoints = ApplyNegativeTranslation(stPoints, stNewLocation)

      ' Set after the points are shifted, because ApplyTransformations adds this offset back when
      ' painting.
      Translation = stNewLocation
    End Sub

    ''' <summary>
    ''' points that form the image prior to any transformation
    ''' </summary>
    ''' <value>an array of points</value>
    Public ReadOnly Property Points() As Point()
      Get
        Return Me.pstPoints
      End Get
    End Property

    ''' <summary>
    ''' find the point corresponding to the top-left corner of a bounding rectangle containing all the points
    ''' </summary>
    ''' <param name="stPoints">an array of points</param>
    ''' <returns>a new point that would be the top-left corner of a rectangle containing all the supplied 
    ''' points.  the point may not be present in the supplied set of points</returns>
    Private Function TopLeftCorner(ByVal stPoints() As Point) As Point
      Dim intX As Integer = Int32.MaxValue
      Dim intY As Integer = Int32.MaxValue
      Dim stPoint As Point

      For Each stPoint In stPoints
        If stPoint.X < intX Then
          intX = stPoint.X
        End If
        If stPoint.Y < intY Then
          intY = stPoint.Y
        End If
      Next

      Return New Point(intX, intY)
    End Function

    ''' <summary>
    ''' Translate the set of supplied points by the amount opposite to that specified
    ''' </summary>
    ''' <param name="stPoints">an array of points to translate</param>
    ''' <param name="stTranslation">a point specifying direction and distance to translate by</param>
    ''' <returns>a new array of points after translation</returns>
    Private Function ApplyNegativeTranslation(ByVal stPoints() As Point, ByVal stTranslation As Point) As Point()
      Dim stNewPoints() As Point
      Dim stNegativeTranslation As Point
      Dim intPoint As Integer

      ' Works on a copy so the caller's array is left untouched.
      stNewPoints = CopyPoints(stPoints)
      stNegativeTranslation = New Point(0 - stTranslation.X, 0 - stTranslation.Y)

      For intPoint = 0 To stNewPoints.Length - 1
        ' Offset is called on the array element itself. Point is a structure, so calling it on a
        ' For Each variable would only change a copy.
        stNewPoints(intPoint).Offset(stNegativeTranslation)
      Next

      Return stNewPoints
    End Function

    ''' <summary>
    ''' determines the size of the image ignoring any transformation
    ''' </summary>
    ''' <returns>a size object</returns>
    Protected Friend Overrides Function UnTransformedSize() As System.Drawing.Size
      ' The stored points start at (0,0), so this size is the largest X and Y among them.
      Return CalculateBounds(Me.pstPoints).Size
    End Function

    ''' <summary>
    ''' translate an array of points by the specified offset
    ''' </summary>
    ''' <param name="stPoints">the points to translate</param>
    ''' <param name="stSize">a size which gets added to each point - equivalent to moving
    ''' the drawing by a fixed amount</param>
    Protected Sub TranslatePoints(ByVal stPoints() As Point, ByVal stSize As Size)
      Dim intPoint As Integer

      For intPoint = 0 To stPoints.Length - 1
        ' Changes the caller's array in place.
        stPoints(intPoint) += stSize
      Next
    End Sub

    ''' <summary>
    ''' translate points based on this image's current rotation, scaling, zoom and translation settings
    ''' </summary>
    ''' <param name="stPoints">the points to transform</param>
    ''' <remarks>the actual value of the points supplied in stPoints will be changed</remarks>
    Protected Sub TransformPoints(ByVal stPoints() As Point)
      Dim objTransform As Matrix

      objTransform = CreateTransform()
      ' Writes the results back into stPoints. Pass a copy to keep the stored points intact.
      objTransform.TransformPoints(stPoints)

      objTransform.Dispose()
    End Sub


    ''' <summary>
    ''' determines the actual points of the image and returns them
    ''' </summary>
    ''' <returns>an array of points transformed by this image's current rotation, scaling, zoom and translation 
    ''' settings</returns>
    Protected Function TransformedPoints() As Point()
      Dim stNewPoints() As Point

      ' Copies first so the stored untransformed points never take on the transform.
      stNewPoints = CopyPoints(Me.pstPoints)
      TransformPoints(stNewPoints)

      Return stNewPoints
    End Function


    ''' <summary>
    ''' determine the absolute rectangle that forms the image's bounding box
    ''' </summary>
    ''' <returns>Rectangle that forms the image's top-left corner and the size of the 
    ''' image as set by its translation and scaling</returns>
    Protected Friend Overrides ReadOnly Property Bounds() As System.Drawing.Rectangle
      Get
        Dim stBounds As System.Drawing.Rectangle

        ' A horizontal or vertical shape has zero width or height. A Rectangle with a zero side
        ' contains no point, so the minimum of 1 keeps it hit-testable.
        stBounds = CalculateBounds(TransformedPoints())
        'Assure bounds are never smaller than 1x1
        If stBounds.Width < 1 Then stBounds.Width = 1
        If stBounds.Height < 1 Then stBounds.Height = 1

        Return stBounds
      End Get
    End Property

    ''' <summary>
    ''' can the image be resized by the user
    ''' </summary>
    ''' <value>true if the image can be resized</value>
    ''' <remarks>designed to allow overriding by subtypes</remarks>
    Protected Friend Overrides ReadOnly Property CanSize() As Boolean
      Get
        ' Exact test on Rotation, so an image rotated by 360 still cannot be resized.
        Return Me.IsRotated = False
      End Get
    End Property

    ''' <summary>
    ''' copy an array of points
    ''' </summary>
    ''' <param name="stPoints">the array of points to copy</param>
    ''' <returns>an array of copied points</returns>
    Protected Function CopyPoints(ByVal stPoints() As Point) As Point()
      ' An empty input gives an upper bound of -1, which declares an empty array.
      Dim stNewPoints(stPoints.Length - 1) As Point
      Dim intPoint As Integer

      For intPoint = 0 To stPoints.Length - 1
        stNewPoints(intPoint) = stPoints(intPoint)
      Next

      Return stNewPoints
    End Function

  End Class

End Namespace
