' Base for built-in raster images loaded from embedded resources. These images cannot be resized,
' so their size handles are drawn unfilled.
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

Namespace Images
	Public MustInherit Class Bitmap
		Inherits ImageEditor.Images.PredefinedImage

		Private pobjImage As System.Drawing.Bitmap

		Protected Friend Sub New(ByVal objImage As System.Drawing.Bitmap)
			MyBase.New(objImage)
			Me.pobjImage = objImage
		End Sub

           ''' <summary>
           ''' Returning False makes SizeHandle.OnPaint leave this image's handles unfilled.
           ''' </summary>
           Protected Friend Overrides ReadOnly Property CanSize() As Boolean
               Get
                   Return False
               End Get
           End Property

		''' <summary>
		''' The resource is looked up in the assembly that calls Load. Its name is that assembly's
		''' simple name, a dot, then strResourceName.
		''' </summary>
		Protected Shared Function Load(ByVal strResourceName As String) As System.Drawing.Image
			Dim objImage As System.Drawing.Bitmap
			Dim objStream As System.IO.Stream
			Dim objAssembly As Assembly

			objAssembly = Assembly.GetCallingAssembly()
			objStream = objAssembly.GetManifestResourceStream(objAssembly.GetName().Name & "." & strResourceName)
			objAssembly = Nothing

			' A bitmap read from a stream needs that stream for its lifetime, so a copy is kept and
			' the stream closed.
			Using objLoaded As New System.Drawing.Bitmap(objStream)
				objImage = New System.Drawing.Bitmap(objLoaded)
			End Using
			objStream.Close()
			Return objImage
		End Function

	End Class

End Namespace
