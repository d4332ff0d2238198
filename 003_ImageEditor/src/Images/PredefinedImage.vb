' Base for images that wrap a fixed System.Drawing.Image and cannot be filled. Painting and bounds
' both go through CreateTransform, so the drawn image and its reported bounds follow the same
' transform. Equality is decided by concrete type, not by instance.
Imports System.Drawing

Namespace Images
	Public MustInherit Class PredefinedImage
		Inherits ImageEditor.Images.Image

		Private pobjImage As System.Drawing.Image

           Protected Friend Sub New(ByVal objImage As System.Drawing.Image)
               Call MyBase.New()
               ' A Nothing image is rejected here, so Source, painting and UnTransformedSize never
               ' work with one.
               If objImage Is Nothing Then Throw New ArgumentNullException
               Me.pobjImage = objImage
           End Sub

		Public ReadOnly Property Source() As System.Drawing.Image
			Get
				Return Me.pobjImage
			End Get
		End Property
		Protected Overrides Sub OnPaintContents(ByVal objGraphics As System.Drawing.Graphics, _
		ByVal objPaintArgs As PaintArgs)
			objGraphics.Transform = CreateTransform()
			objGraphics.DrawImage(pobjImage, 0, 0)
		End Sub
           ''' <summary>
           ''' Makes points from the untransformed rectangle at the origin, transforms them, and
           ''' passes them to CalculateBounds. The result therefore covers the image after rotation
           ''' or scaling.
           ''' </summary>
           Protected Friend Overrides ReadOnly Property Bounds() As System.Drawing.Rectangle
               Get
                   Dim stPoints() As Point

                   stPoints = CreatePointsFromRectangle(New System.Drawing.Rectangle(New Point(0, 0), UnTransformedSize))
                   CreateTransform.TransformPoints(stPoints)
                   Return CalculateBounds(stPoints)
               End Get
           End Property
           Protected Friend Overrides Function UnTransformedSize() As System.Drawing.Size
               Return Me.pobjImage.Size
           End Function

           Public Overrides ReadOnly Property CanFill() As Boolean
               Get
                   Return False
               End Get
           End Property

           ''' <summary>
           ''' Two different instances of the same subclass compare equal even when they are
           ''' positioned or scaled differently.
           ''' </summary>
           Overloads Shared Operator =(ByVal objImage1 As ImageEditor.Images.PredefinedImage, ByVal objImage2 As ImageEditor.Images.PredefinedImage) As Boolean
               Return ImageEditor.Images.PredefinedImage.AreEqual(objImage1, objImage2)
           End Operator
           Overloads Shared Operator <>(ByVal objImage1 As ImageEditor.Images.PredefinedImage, ByVal objImage2 As ImageEditor.Images.PredefinedImage) As Boolean
               Return Not ImageEditor.Images.PredefinedImage.AreEqual(objImage1, objImage2)
           End Operator
           Public Shared Function AreEqual(ByVal objImage1 As ImageEditor.Images.PredefinedImage, ByVal objImage2 As ImageEditor.Images.PredefinedImage) As Boolean
               ' If either side is Nothing the result is False, so even Nothing = Nothing is
               ' False, and <> then returns True.
               If objImage1 Is Nothing Or objImage2 Is Nothing Then Return False
               If objImage1 Is objImage2 Then Return True
               Return objImage1.GetType.Equals(objImage2.GetType)
           End Function
       End Class

End Namespace
