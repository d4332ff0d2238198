Namespace Images

  ''' <summary>
  ''' a textual image object represents an image whose drawing instructions are a text and a font
  ''' </summary>
  Partial Public Class TextualImage
    Inherits Image

    Private pstrText As String
    Private pobjFont As Font
    ''' <summary>
    ''' Size of the text before scaling, rotation and zoom. Bounds and the rotation centre in
    ''' ApplyTransformations are both derived from it.
    ''' </summary>
    Private pstUnTransformedSize As System.Drawing.Size

    ''' <summary>
    ''' create a textual image
    ''' </summary>
    ''' <param name="stLocation">location to position the newly created text image</param>
    ''' <param name="strText">text for the newly created object</param>
    ''' <param name="objFont">the font that will determine the size and style of the text object</param>
    Protected Friend Sub New(ByVal stLocation As Point, ByVal strText As String, ByVal objFont As Font)

      ' Only the font is checked; strText may be Nothing.
      If objFont Is Nothing Then Throw New ArgumentNullException

      Me.pstrText = strText
      Me.pobjFont = objFont
      ' The location goes straight into Translation. Unlike vector images, there are no points to
      ' normalise.
      Translation = stLocation

    End Sub


    ''' <summary>
    ''' the text that the user wishes to display
    ''' </summary>
    ''' <value>the text this image currently contains</value>
    Public ReadOnly Property Text() As String
      Get
        Return pstrText
      End Get
    End Property

    ''' <summary>
    ''' the current font being used to display the text
    ''' </summary>
    ''' <value>the font currently used to display this image</value>
    Public ReadOnly Property Font() As Font
      Get
        Return Me.pobjFont
      End Get
    End Property

    ''' <summary>
    ''' text images use line color as their text color
    ''' </summary>
    ''' <value>the color to use for displaying the text</value>
    Public Property TextColor() As Color
      Get
        Return LineColor
      End Get
      Set(ByVal Value As Color)
        ' Shares LineColor, so CopyFormattingTo carries the text colour across.
        LineColor = Value
      End Set
    End Property

    ''' <summary>
    ''' can the image be resized by the user
    ''' </summary>
    ''' <value>true if the image is not rotated</value>
    Protected Friend Overrides ReadOnly Property CanSize() As Boolean
      Get
        Return (IsRotated = False)
      End Get
    End Property

    ''' <summary>
    ''' generate a new text image object with the same characteristics as this one
    ''' </summary>
    ''' <returns>a copy of this textual image object with a cloned font</returns>
    Public Overrides Function Copy() As Image
      Dim objNewText As TextualImage

      ' The font is cloned so the two images do not share one Font object. CopyFormattingTo later
      ' overwrites Translation with this image's value, so the Location passed here does not
      ' decide where the copy sits.
      objNewText = New TextualImage(Location, Text, DirectCast(Font.Clone(), Font))
      'copy the size so that we avoid re-calculation
      objNewText.pstUnTransformedSize = Me.pstUnTransformedSize
      CopyFormattingTo(objNewText)

      Return objNewText
    End Function

    Protected Friend Overrides Function UnTransformedSize() As System.Drawing.Size
      Return Me.pstUnTransformedSize
    End Function

    Protected Friend Overrides ReadOnly Property Bounds() As System.Drawing.Rectangle
      Get
        Dim stPoints() As Point

        ' Corners of the untransformed box. Transforming all four gives the axis-aligned box of
        ' rotated text. Example: 100x20 text rotated by 90 gives a box about 20 wide and 100 high.
        stPoints = New Point() {New Point(0, 0), New Point(pstUnTransformedSize.Width, 0), _
                                New Point(pstUnTransformedSize.Width, pstUnTransformedSize.Height), _
                                  New Point(0, pstUnTransformedSize.Height)}

        CreateTransform().TransformPoints(stPoints)

        ' There is no 1x1 minimum here, so a zero size gives a rectangle that contains no point.
        Return CalculateBounds(stPoints)
      End Get
    End Property

    Public Overrides ReadOnly Property CanFill() As Boolean
      Get
        Return False
      End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
      Get
        Return "Text"
      End Get
    End Property
  End Class

End Namespace
