Imports System.Drawing.Drawing2D

Namespace Images

  ''' <summary>
  ''' an Image is any graphical data that is rendered by the editor, such as a
  ''' vector based image; even Text is classed as an image
  ''' </summary>
  Public MustInherit Class Image
    ''' <summary>
    ''' In degrees and unbounded; RotationRelative folds it into the range 0 up to 360.
    ''' </summary>
    Private psngRotation As Single
    Private pstTranslation As Point
    Private pdblScaleX As Double = 1
    Private pdblScaleY As Double = 1

    ''' <summary>
    ''' True while the user is rotating. OnPaintHandles skips the handles during that time.
    ''' </summary>
    Private pbIsBeingRotated As Boolean

    Private psngLineWidth As Single
    Private pstLineColor As Color
    Private peLineStyle As Drawing2D.DashStyle
    Private pstFillColor As Color

    ''' <summary>
    ''' Nothing while the image is off a workspace. Zoom then counts as 1, ZOrder as -1 and
    ''' IsSelected as False, and the layer moves throw.
    ''' </summary>
    Private pobjParentWorkspace As Workspace


    ''' <summary>
    ''' returns the textual description of this object
    ''' </summary>
    ''' <value>the description of this image object</value>
    ''' <remarks>designed to allow overriding by inheriting classes</remarks>
    Public MustOverride ReadOnly Property Description() As String


    ''' <summary>
    ''' determines whether a Fill color for the object makes sense
    ''' </summary>
    ''' <value>true if the image can be filled with a pattern</value>
    ''' <remarks>designed to allow overriding</remarks>
    Public MustOverride ReadOnly Property CanFill() As Boolean

    ''' <summary>
    ''' generates a deep copy of the image
    ''' </summary>
    ''' <returns>the copied image object.</returns>
    Public MustOverride Function Copy() As Image

    Protected Friend MustOverride ReadOnly Property CanSize() As Boolean
    Protected Friend MustOverride Function UnTransformedSize() As System.Drawing.Size
    Protected Friend MustOverride ReadOnly Property Bounds() As System.Drawing.Rectangle
    Protected MustOverride Sub OnPaintContents(ByVal objGraphics As Graphics, ByVal objPaintArgs As PaintArgs)

    ''' <summary>
    ''' the workspace on which this object resides
    ''' </summary>
    ''' <value>the workspace on which this object resides</value>
    Protected Friend Property ParentWorkspace() As Workspace
      Get
        Return pobjParentWorkspace
      End Get
      Set(ByVal Value As Workspace)
        pobjParentWorkspace = Value
      End Set
    End Property


    ''' <summary>
    ''' the width of the line used to outline this image
    ''' </summary>
    ''' <value>the width of the line used to draw the image outline.  the width is set irrespective of the current zoom, rotation or scaling settings</value>
    Public Property LineWidth() As Single
      Get
        Return psngLineWidth
      End Get
      Set(ByVal Value As Single)
        psngLineWidth = Value
      End Set
    End Property

    ''' <summary>
    ''' the style of the line used to outline the shape
    ''' </summary>
    ''' <value>the style of line used towards image generation</value>
    Public Property LineStyle() As Drawing2D.DashStyle
      Get
        Return peLineStyle
      End Get
      Set(ByVal Value As Drawing2D.DashStyle)
        peLineStyle = Value
      End Set
    End Property

    ''' <summary>
    ''' the colour used for painting the outline of the image or the text for a text based image
    ''' </summary>
    ''' <value>colour used towards painting the image outline or image text</value>
    Public Property LineColor() As Color
      Get
        Return pstLineColor
      End Get
      Set(ByVal Value As Color)
        pstLineColor = Value
      End Set
    End Property

    ''' <summary>
    ''' the colour used for filler patterns
    ''' </summary>
    ''' <value>fill color for shape</value>
    Public Property FillColor() As Color
      Get
        Return pstFillColor
      End Get
      Set(ByVal Value As Color)
        pstFillColor = Value
      End Set
    End Property

    Friend WriteOnly Property IsBeingRotated() As Boolean
      Set(ByVal Value As Boolean)
        pbIsBeingRotated = Value
      End Set
    End Property

    ''' <summary>
    ''' the translation of the image
    ''' </summary>
    ''' <value>translation of image from its top-left corner relative to the current zoom of the parent workspace</value>
    Public Property Translation() As Point
      Get
        Return Me.pstTranslation
      End Get
      Set(ByVal Value As Point)
        Me.pstTranslation = Value
      End Set
    End Property

    Friend ReadOnly Property IsRotated() As Boolean
      Get
        ' Exact comparison: 360 counts as rotated, so CanSize stays False although the image looks
        ' unrotated.
        Return Rotation <> 0
      End Get
    End Property


    ''' <summary>
    ''' The degree of rotation of the image
    ''' </summary>
    ''' <value>the degree of rotation relative to the horizontal axis</value>
    ''' <remarks>value can be negative and can total more than 360</remarks>
    Public Property Rotation() As Single
      Get
        Return psngRotation
      End Get
      Set(ByVal Value As Single)
        psngRotation = Value
      End Set
    End Property

    ''' <summary>
    ''' rotation between 0-359
    ''' </summary>
    ''' <value>the basic rotation</value>
    ''' <remarks>Value is similar to the Rotation but is adjusted to return values from 0 up to
    ''' but not including 360</remarks>
    Public ReadOnly Property RotationRelative() As Single
      Get
        Dim sngTempRot As Single

        ' Mod on Single keeps the sign of the dividend. -90 Mod 360 is -90, and adding 360 gives
        ' 270; 725 gives 5.
        sngTempRot = Rotation Mod 360
        If sngTempRot < 0 Then sngTempRot += 360
        Return sngTempRot
      End Get
    End Property

    ''' <summary>
    ''' converts radians to degrees
    ''' </summary>
    ''' <param name="sngRadians">value in radians</param>
    ''' <returns>value of radians as degrees</returns>
    Protected Function RadiansToDegrees(ByVal sngRadians As Single) As Single
      ' Example: 1.5708 radians gives about 90 degrees.
      Return sngRadians * 180 / CSng(Math.PI)
    End Function


    ''' <summary>
    ''' horizontal scaling factor
    ''' </summary>
    ''' <value>the horizontal scaling factor of the image</value>
    ''' <remarks>this value multiplied by the untransformed width returns the actual width.  data can not be zero or negative</remarks>
    Public Overridable Property ScaleX() As Double
      Get
        Return Me.pdblScaleX
      End Get
      Set(ByVal Value As Double)
        'no zero or negative scaling
        If Value <= 0 Then Value = 0.000001
        ' A tiny positive factor keeps the scale matrix invertible and never mirrors the image.
        Me.pdblScaleX = Value
      End Set
    End Property


    ''' <summary>
    ''' vertical scaling factor
    ''' </summary>
    ''' <value>the vertical scaling factor of the image</value>
    ''' <remarks>this value multiplied by the untransformed height returns the actual height. data can not be zero or negative</remarks>
    Public Overridable Property ScaleY() As Double
      Get
        Return Me.pdblScaleY
      End Get
      Set(ByVal Value As Double)
        'no zero or negative scaling
        If Value <= 0 Then Value = 0.000001
        Me.pdblScaleY = Value
      End Set
    End Property


    ''' <summary>
    ''' check if the image object is next in order of images in the workspace.
    ''' </summary>
    ''' <param name="objImageBelow">an image object that is tested against this object to see if it is next in order of images</param>
    ''' <returns>true if objImageBelow is next below this object in zorder, otherwise false</returns>
    ''' <remarks>lower images are rendered first</remarks>
    Public Function IsNextAbove(ByVal objImageBelow As Image) As Boolean
      ' Each ZOrder read walks the workspace list, so this costs two linear scans.
      Return ZOrder - 1 = objImageBelow.ZOrder
    End Function

    ''' <summary>
    ''' check if the image is next in order of images in the workspace
    ''' </summary>
    ''' <param name="objImageAbove">the image against which this image is compared - it must be above this object</param>
    ''' <returns>true if the specified object is the object directly above this one</returns>
    ''' <remarks>lower images are rendered first</remarks>
    Public Function IsNextBelow(ByVal objImageAbove As Image) As Boolean
      Return ZOrder + 1 = objImageAbove.ZOrder
    End Function

    ''' <summary>
    ''' ordinal position based on zorder
    ''' </summary>
    ''' <value>ordinal position of the image in the workspace with 0 being the first and images.count-1 being the last
    ''' image in the workspace</value>
    ''' <remarks>lower images are rendered first</remarks>
    Public ReadOnly Property ZOrder() As Integer
      Get
        Return OrdinalPosition
      End Get
    End Property


    ''' <summary>
    ''' Linear search by reference. If a workspace is set but the image is not in its list, the loop
    ''' runs out and the result equals the list count.
    ''' </summary>
    Private ReadOnly Property OrdinalPosition() As Integer
      Get
        Dim objImage As Image
        Dim intPosition As Integer

        If pobjParentWorkspace Is Nothing Then
          intPosition = -1
        Else
          intPosition = 0
          For Each objImage In pobjParentWorkspace.Images
            If objImage Is Me Then Exit For
            intPosition += 1
          Next
        End If

        Return intPosition
      End Get
    End Property

    ''' <summary>
    ''' is the current image on top of others in the workspace
    ''' </summary>
    ''' <value>true if the image is displayed on top of all others </value>
    Public ReadOnly Property IsTopMost() As Boolean
      Get
        If pobjParentWorkspace Is Nothing Then Return False
        Return ZOrder = pobjParentWorkspace.Images.Count - 1
      End Get
    End Property

    ''' <summary>
    ''' Does this image object exist in the workspace's collection of selected images or not.  Setting
    ''' this property adds/removes this image to the collection
    ''' </summary>
    ''' <value>determines if the image is in the selected objects collection or not</value>
    Public Property IsSelected() As Boolean
      Get
        If pobjParentWorkspace Is Nothing Then Return False
        Return pobjParentWorkspace.SelectedImages.Exists(Me)
      End Get
      Set(ByVal Value As Boolean)
        ' Throws when detached, even when setting False.
        If pobjParentWorkspace Is Nothing Then
          Throw New System.MethodAccessException("Image cannot be selected as it is not on a workspace")
        Else
          If Value Then
            ' Raises the change event only when the state actually changes, so repeated sets fire
            ' no duplicate events.
            If Not IsSelected Then
              pobjParentWorkspace.SelectedImages.Add(Me)
              pobjParentWorkspace.RaiseEventSelectedImagesChanged()
            End If
          Else
            If IsSelected Then
              pobjParentWorkspace.SelectedImages.Remove(Me)
              pobjParentWorkspace.RaiseEventSelectedImagesChanged()
            End If
          End If
        End If
      End Set
    End Property

    ''' <summary>
    ''' Move the given image object to the front as the top most object 
    ''' </summary>
    ''' <remarks>The last object added or brought forward is always in front, the 
    ''' top-most object has ZOrder = images.count-1</remarks>
    Public Sub BringToFront()
      Me.EnsureParentSet()
      With pobjParentWorkspace.Images
        ' The image ends up last in the list, which is the top-most ZOrder and is painted last.
        .RemoveNoDeselect(Me)
        .Add(Me)
      End With
    End Sub

    Public ReadOnly Property CanBringForward() As Boolean
      Get
        EnsureParentSet()
        ' Throws through EnsureParentSet when detached, rather than returning False.
        Return OrdinalPosition < pobjParentWorkspace.Images.Count - 1
      End Get
    End Property

    ''' <summary>
    ''' Moves the given object forward one place in the ZOrder as shown in the collection of
    ''' images.  This means the next object above (ZOrder +1) is pushed back one while this image's
    ''' ZOrder will increase by 1
    ''' </summary>
    Public Sub BringForward()
      Dim intPosition As Integer

      EnsureParentSet()
      If Me.CanBringForward = False Then Exit Sub

      ' The position is read before removal. The list is then one shorter, so inserting at the old
      ' index + 1 puts the image just past the one that was above it. Example: A,B,C moving A
      ' gives B,A,C.
      intPosition = OrdinalPosition

      With pobjParentWorkspace.Images
        .RemoveNoDeselect(Me)
        .Insert(intPosition + 1, Me)
      End With

    End Sub

    ''' <summary>
    ''' Send given image to bottom of stack in the collection of images which is the 0 position
    ''' This means all other images move forward in the collection by one position as only 
    ''' one image can be in position 0
    ''' </summary>
    ''' <remarks>The bottom most image is the first to get rendered so zorder will alter potentially
    ''' changing the visible image</remarks>
    Public Sub SendToBack()
      EnsureParentSet()
      With pobjParentWorkspace.Images
        .RemoveNoDeselect(Me)
        ' Index 0 is painted first, so the image ends up under all others.
        .Insert(0, Me)
      End With

    End Sub

    Public ReadOnly Property CanSendBackwards() As Boolean
      Get
        EnsureParentSet()
        Return OrdinalPosition > 0
      End Get
    End Property

    ''' <summary>
    ''' Move the given image object one place backwards in the collection - meaning it is rendered at
    ''' one place earlier than before
    ''' </summary>
    Public Sub SendBackwards()
      Dim intPosition As Integer

      EnsureParentSet()
      If CanSendBackwards = False Then Exit Sub

      ' Example: A,B,C moving C (index 2) removes it, leaving A,B, then inserts at 1, giving
      ' A,C,B.
      intPosition = OrdinalPosition

      With pobjParentWorkspace.Images
        .RemoveNoDeselect(Me)
        .Insert(intPosition - 1, Me)
      End With
    End Sub

    ''' <summary>
    ''' utility raises an error if an image object is not on a workspace
    ''' </summary>
    Private Sub EnsureParentSet()
      If pobjParentWorkspace Is Nothing Then Throw New System.MethodAccessException("Image is not part of a collection.")
    End Sub


    ''' <summary>
    ''' the location of the image's top-left corner
    ''' </summary>
    ''' <value>location of top left corner</value>
    Public Property Location() As Point
      Get
        ' Taken from the transformed bounds, so it includes zoom, scale and rotation and can
        ' differ from Translation.
        Return Bounds.Location
      End Get
      Set(ByVal Value As Point)
        With Location
          ' Moves by the gap between the new and current corner. Translate adds to Translation,
          ' which ApplyTransformations multiplies by ZoomLevel, so the gap is divided by it.
          Translate(CInt((Value.X - .X) / ZoomLevel), CInt((Value.Y - .Y) / ZoomLevel))
        End With
      End Set
    End Property


    Friend ReadOnly Property Center() As Point
      Get
        ' Centre of the transformed bounds, with halves rounded away from zero.
        Return RectangleCenter(Bounds)

      End Get
    End Property

    ''' <summary>
    ''' The dimensions of the image
    ''' </summary>
    ''' <value>how large or small the image will become</value>
    Friend Property Size() As System.Drawing.Size
      Get
        ' Get includes zoom, but Set does not divide by ZoomLevel, so a value read and written
        ' back matches only at zoom 1.
        Return Bounds.Size
      End Get
      Set(ByVal Value As System.Drawing.Size)
        With UnTransformedSize()
          ' Example: an untransformed size of 50x20 set to 100x60 gives ScaleX 2 and ScaleY 3. An
          ' untransformed width of 0 gives a Double division by zero, which is Infinity, or NaN
          ' when Value.Width is also 0.
          ScaleX = Value.Width / .Width
          ScaleY = Value.Height / .Height
        End With
      End Set
    End Property


    ''' <summary>
    ''' Scale the given image by the factors given in the parameters - turns a width to width * parameter
    ''' </summary>
    ''' <param name="sngX">scaling of the image in the horizontal direction</param>
    ''' <param name="sngY">scaling of the image in the vertical direction</param>
    Public Sub Scale(ByVal sngX As Single, ByVal sngY As Single)
      ' Multiplies the current factors. A zero or negative argument ends up clamped to 0.000001 by
      ' the setters.
      ScaleX *= sngX
      ScaleY *= sngY
    End Sub

    ''' <summary>
    ''' paints any handles that go with the image
    ''' </summary>
    ''' <param name="objGraphics">the graphic on which the handles are drawn</param>
    ''' <remarks>Only selected images can have handles.  A selected object which is being rotated has no handles.</remarks>
    Friend Sub OnPaintHandles(ByVal objGraphics As Graphics)
      If IsSelected And Not pbIsBeingRotated Then
        ' Identity, because Bounds, which places the handles, is already in transformed
        ' coordinates.
        objGraphics.Transform = New Matrix
        [Handles].SizeHandle.OnPaint(objGraphics, Me)
      End If
      ' Resets even when no handles were drawn, so the next painter starts from identity.
      objGraphics.Transform = New Matrix


    End Sub

    ''' <summary>
    ''' render the contents of this image to the graphics context
    ''' </summary>
    ''' <param name="objGraphics">graphics context to render the shape into</param>
    Friend Sub OnPaint(ByVal objGraphics As Graphics)
      OnPaintContents(objGraphics, New PaintArgs(Me))
      ' Shapes such as LineDirectional leave their own transform on objGraphics; this clears it
      ' before the next image paints.
      objGraphics.Transform = New Matrix

    End Sub

    ''' <summary>
    ''' creates a matrix.  applies all transformations to the matrix and returns it.
    ''' </summary>
    ''' <returns>a matrix with all translations/zoom/rotation/scaling applied</returns>
    Protected Function CreateTransform() As Matrix
      Dim objMatrix As Matrix

      ' A new matrix on every call; the caller owns it.
      objMatrix = New Matrix
      ApplyTransformations(objMatrix)
      Return objMatrix
    End Function

    ''' <summary>
    ''' apply translation/scaling/rotation/zoom to the given matrix
    ''' </summary>
    ''' <param name="objTransform">matrix to apply the transformations to</param>
    ''' <remarks>the image is scaled, then rotated about the centre of its scaled size, then translated
    ''' </remarks>
    Protected Sub ApplyTransformations(ByVal objTransform As Matrix)
      ' The order matters: scale, then rotate, then translate, each appended. Rotating about the
      ' centre of the scaled size turns the image about its own middle only because vector points
      ' start at (0,0). Example: 100x50 with ScaleX 2 at zoom 1 rotates about (100,25).
      Dim dblScaleX As Double
      Dim dblScaleY As Double
      Dim stCenter As Point
      Dim stUnTransformedSize As System.Drawing.Size

      stUnTransformedSize = UnTransformedSize()


      dblScaleX = ScaleX * ZoomLevel
      dblScaleY = ScaleY * ZoomLevel

      objTransform.Scale(CSng(dblScaleX), CSng(dblScaleY), MatrixOrder.Append)
      ' CInt rounds halves to even before RectangleCenter rounds halves away from zero.
      stCenter = Me.RectangleCenter(New System.Drawing.Size(CInt(stUnTransformedSize.Width * dblScaleX), CInt(stUnTransformedSize.Height * dblScaleY)))
      objTransform.RotateAt(Rotation, stCenter, MatrixOrder.Append)
      ' Translation is in unzoomed units. Example: (10,20) at zoom 2 shifts by (20,40).
      objTransform.Translate(pstTranslation.X * ZoomLevel, pstTranslation.Y * ZoomLevel, MatrixOrder.Append)
    End Sub

    Protected Friend ReadOnly Property ZoomLevel() As Single
      Get
        ' Detached images paint at zoom 1.
        If ParentWorkspace Is Nothing Then
          Return 1
        Else
          Return ParentWorkspace.ZoomLevel
        End If
      End Get
    End Property

    ''' <summary>
    ''' creates a set of points from the given bounds using clockwise progression starting from the top-left corner
    ''' </summary>
    ''' <param name="stRectangle">top-left corner and size that forms the points - bounds</param>
    ''' <returns>an array of 4 points</returns>
    Protected Function CreatePointsFromRectangle(ByVal stRectangle As System.Drawing.Rectangle) As Point()
      ' Ellipse depends on this clockwise order. Right and Bottom are Left+Width and Top+Height,
      ' so a 10x10 box at (0,0) gives (0,0), (10,0), (10,10) and (0,10).
      Dim stPoints(3) As Point

      stPoints(0) = New Point(stRectangle.Left, stRectangle.Top)
      stPoints(1) = New Point(stRectangle.Right, stRectangle.Top)
      stPoints(2) = New Point(stRectangle.Right, stRectangle.Bottom)
      stPoints(3) = New Point(stRectangle.Left, stRectangle.Bottom)

      Return stPoints
    End Function

    ''' <summary>
    ''' calculates an image's bounds based on a set of points
    ''' </summary>
    ''' <param name="stPoints">the points used to calculate the image's bounds</param>
    ''' <returns>the rectangle that defines the outer extremities of the image</returns>
    Protected Function CalculateBounds(ByVal stPoints() As Point) As System.Drawing.Rectangle
      ' The first point replaces all four starting extremes.
      Dim intLeft As Integer = Int32.MaxValue
      Dim intTop As Integer = Int32.MaxValue
      Dim intRight As Integer = Int32.MinValue
      Dim intBottom As Integer = Int32.MinValue
      Dim stCurPoint As Point

      For Each stCurPoint In stPoints

        If stCurPoint.X < intLeft Then intLeft = stCurPoint.X
        If stCurPoint.X > intRight Then intRight = stCurPoint.X
        If stCurPoint.Y < intTop Then intTop = stCurPoint.Y
        If stCurPoint.Y > intBottom Then intBottom = stCurPoint.Y

      Next

      ' Width is max minus min, so the extreme points lie on the right and bottom edges. Example:
      ' (0,0) and (10,0) give 10 wide and 0 high.
      Return New System.Drawing.Rectangle(intLeft, intTop, intRight - intLeft, intBottom - intTop)
    End Function

    ''' <summary>
    ''' find the center of a size
    ''' </summary>
    ''' <param name="stSize">a size object</param>
    ''' <returns>the center of the size</returns>
    Protected Function RectangleCenter(ByVal stSize As System.Drawing.Size) As Point
      ' Example: width 5 halves to 2.5, which rounds to 3.
      Return New Point(CInt(Math.Round(stSize.Width / 2, MidpointRounding.AwayFromZero)), CInt(Math.Round(stSize.Height / 2, MidpointRounding.AwayFromZero)))
    End Function

    Protected Function RectangleCenter(ByVal stRectangle As System.Drawing.Rectangle) As Point
      ' Example: a rectangle at (10,0) of size 5x4 gives (13,2).
      Return New Point(CInt(stRectangle.Left + Math.Round(stRectangle.Width / 2, MidpointRounding.AwayFromZero)), CInt(stRectangle.Top + Math.Round(stRectangle.Height / 2, MidpointRounding.AwayFromZero)))
    End Function

    ''' <summary>
    ''' tests if a point intersects with any handle of an image.  
    ''' </summary>
    ''' <param name="stPoint">the location value on the drawing context of the mouse pointer</param>
    ''' <returns>a handle which contains the mouse pointer</returns>
    Friend Function IntersectingHandle(ByVal stPoint As Point) As [Handles].Handle
      ' Tests against the axis-aligned transformed bounds, so the handles follow that box, not a
      ' rotated outline.
      Return [Handles].SizeHandle.Intersecting(Bounds, stPoint)
    End Function

    ''' <summary>
    ''' rotates an image
    ''' </summary>
    ''' <param name="sngDegrees">the degrees to rotate by</param>
    Public Sub Rotate(ByVal sngDegrees As Single)
      ' Adds without wrapping, so Rotation can grow past 360; RotationRelative gives the folded
      ' value.
      Rotation += sngDegrees
    End Sub

    ''' <summary>
    ''' checks if a rectangle intersects with the image
    ''' </summary>
    ''' <param name="stRectangle">a rectangle object to check against bounds - normally selection</param>
    ''' <returns>true if the rectangle intersects with the image's bounds, otherwise false</returns>
    Public Function Intersects(ByVal stRectangle As System.Drawing.Rectangle) As Boolean
      ' Tests against the axis-aligned bounds, so the empty corners of a rotated or round shape's
      ' box also count as hits.
      Return Bounds.IntersectsWith(stRectangle)
    End Function


    ''' <summary>
    ''' determines if the image can be found within the specified coordinates
    ''' </summary>
    ''' <param name="intX">the x component</param>
    ''' <param name="intY">the y component</param>
    ''' <returns>true if the co-ordinates are in the image otherwise false</returns>
    Public Function Intersects(ByVal intX As Integer, ByVal intY As Integer) As Boolean
      ' Rectangle.Contains excludes the right and bottom edges.
      Return Bounds.Contains(intX, intY)
    End Function

    ''' <summary>
    ''' determines if the image's bounds rectangle contains the specified point
    ''' </summary>
    ''' <param name="stPoint">the point to test</param>
    ''' <returns>true  if the image contains the point otherwise false</returns>
    Public Function Intersects(ByVal stPoint As Point) As Boolean
      Return Bounds.Contains(stPoint)
    End Function

    ''' <summary>
    ''' shift the contents of the image graphics points by a given value plus or minus
    ''' </summary>
    ''' <param name="stDelta">points amount to shift by - a negative/positive value to shift left/right/up/down</param>
    ''' <remarks>this value is added to the translation plus or minus</remarks>
    Public Sub Translate(ByVal stDelta As Point)
      ' The delta is in Translation's units, which ApplyTransformations multiplies by ZoomLevel.
      pstTranslation += New System.Drawing.Size(stDelta)
    End Sub

    ''' <summary>
    ''' shift the contents of the image graphics points by a given value plus or minus
    ''' </summary>
    ''' <param name="intDeltaX">the points amount to shift by - a negative /positive value to shift left/right</param>
    ''' <param name="intDeltaY">the points amount to shift by - a negative /positive value to shift up/down</param>
    ''' <remarks>these values are used to set translation for the shape</remarks>
    Public Sub Translate(ByVal intDeltaX As Integer, ByVal intDeltaY As Integer)
      Translate(New Point(intDeltaX, intDeltaY))
    End Sub

    ''' <summary>
    ''' copies the formatting from this image object to another object - internal usage
    ''' </summary>
    ''' <param name="objDestination">the image to copy the formatting to</param>
    Protected Sub CopyFormattingTo(ByVal objDestination As Image)
      ' Copies position, scale and rotation as well as style, so a copy lands over the original.
      ' ParentWorkspace is not copied, so the copy starts detached.
      objDestination.LineWidth = LineWidth
      objDestination.LineColor = LineColor
      objDestination.LineStyle = LineStyle
      objDestination.Translation = Translation
      objDestination.ScaleX = ScaleX
      objDestination.ScaleY = ScaleY
      objDestination.Rotation = Rotation

      ' FillColor is copied only when the destination can fill and the colour is not Transparent.
      ' Otherwise the destination keeps its own FillColor.
      If objDestination.CanFill And FillColor <> Color.Transparent Then
        objDestination.FillColor = FillColor
      End If
    End Sub


  End Class

End Namespace
