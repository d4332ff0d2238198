' Paints a metafile by drawing it into a cached bitmap at the image's current scale and zoom, then
' drawing that bitmap rotated and translated. Between paints, the cache and the last scale
' products are kept as shared state. The bitmap is rebuilt only when either product changes, so
' repeated paints at one zoom reuse it. Sizing is allowed only while the image is unrotated.
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

Namespace Images
	''' -----------------------------------------------------------------------------
	''' <Summary>
	''' A metafile is an image that is composed both of bitmap (background, fills)
	''' and vectorized data (strokes, outlines). As such, they are both dynamic
	''' (canBeSized) and fixed (canBeStretched only)
	''' </Summary>
	''' -----------------------------------------------------------------------------
	Public MustInherit Class MetaFile
		Inherits ImageEditor.Images.PredefinedImage

		Private pobjMetaFile As System.Drawing.Imaging.Metafile
		Private pobjBitmapImage As System.Drawing.Bitmap = Nothing
		''' <summary>
		''' These hold ScaleX and ScaleY times ZoomLevel as of the last rebuild. They are compared
		''' exactly to decide whether the cache is stale.
		''' </summary>
		Private pdblLastScaleX As Double
		Private pdblLastScaleY As Double

		Public Sub New(ByVal objMetaFile As System.Drawing.Imaging.Metafile)
			MyBase.New(objMetaFile)
			Me.pobjMetaFile = objMetaFile
		End Sub

		Public Shadows ReadOnly Property Source() As System.Drawing.Imaging.Metafile
			Get
				Return Me.pobjMetaFile
			End Get
		End Property
		Protected Overrides Sub OnPaintContents(ByVal objGraphics As System.Drawing.Graphics, ByVal objPaintArgs As PaintArgs)
			Dim intWidth As Integer
			Dim intHeight As Integer
			Dim g As System.Drawing.Graphics
			Dim objTransform As System.Drawing.Drawing2D.Matrix
			Dim stCenterPoint As Point

               ' A Nothing cache forces the first build, whatever the stored scales hold.
               If Me.pobjBitmapImage Is Nothing Or Me.pdblLastScaleX <> Me.ScaleX * Me.ZoomLevel Or Me.pdblLastScaleY <> Me.ScaleY * Me.ZoomLevel Then
                   If Not Me.pobjBitmapImage Is Nothing Then Me.pobjBitmapImage.Dispose()
                   Me.pdblLastScaleX = Me.ScaleX * Me.ZoomLevel
                   Me.pdblLastScaleY = Me.ScaleY * Me.ZoomLevel
                   ' Example: a 200 by 100 metafile with ScaleX 1.5, ScaleY 1 and zoom 2 gives a
                   ' 600 by 200 bitmap. Very small products can round to 0, for example 200 ×
                   ' 0.002 = 0.4 → 0. The next two lines raise such a value to 1 because a bitmap
                   ' needs a positive size.
                   intWidth = CInt(Me.pobjMetaFile.Width * Me.ScaleX * Me.ZoomLevel)
                   intHeight = CInt(Me.pobjMetaFile.Height * Me.ScaleY * Me.ZoomLevel)
                   If intWidth <= 0 Then intWidth = 1
                   If intHeight <= 0 Then intHeight = 1
                   Me.pobjBitmapImage = New System.Drawing.Bitmap(intWidth, intHeight)
                   g = Graphics.FromImage(Me.pobjBitmapImage)
                   g.DrawImage(Me.pobjMetaFile, 0, 0, Me.pobjBitmapImage.Width, Me.pobjBitmapImage.Height)
                   g.Dispose()
               End If
               objTransform = New System.Drawing.Drawing2D.Matrix
               stCenterPoint = RectangleCenter(Me.pobjBitmapImage.Size)
               ' Rotates by Rotation degrees about the cached bitmap's centre point, then appends
               ' a translation by the image offset times zoom. The offset is therefore applied
               ' after rotation and does not turn with it.
               objTransform.RotateAt(Me.Rotation, stCenterPoint, System.Drawing.Drawing2D.MatrixOrder.Append)
			objTransform.Translate(Me.Translation.X * Me.ZoomLevel, Me.Translation.Y * Me.ZoomLevel, System.Drawing.Drawing2D.MatrixOrder.Append)
			' Replaces any transform already set on objGraphics rather than combining with it.
			objGraphics.Transform = objTransform
               objGraphics.DrawImage(Me.pobjBitmapImage, 0, 0)
               objTransform.Dispose()
           End Sub

           ''' <summary>
           ''' Rotated metafiles cannot be sized, and SizeHandle.OnPaint then draws their handles
           ''' unfilled.
           ''' </summary>
           Protected Friend Overrides ReadOnly Property CanSize() As Boolean
               Get
                   Return Not Me.IsRotated
               End Get
           End Property

           ''' <summary>
           ''' Looks the resource up in the calling assembly, under that assembly's simple name, a
           ''' dot, then strResourceName.
           ''' </summary>
           Protected Shared Function Load(ByVal strResourceName As String) As System.Drawing.Image
               Dim objImage As System.Drawing.Imaging.Metafile
               Dim objStream As System.IO.Stream
               Dim objAssembly As Assembly

               objAssembly = Assembly.GetCallingAssembly()
               objStream = objAssembly.GetManifestResourceStream(objAssembly.GetName().Name & "." & strResourceName)
               objAssembly = Nothing

               objImage = New System.Drawing.Imaging.Metafile(objStream)
               objStream.Close()
               Return objImage
           End Function

	End Class

End Namespace
