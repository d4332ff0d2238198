' Tool that draws rectangles by reusing the inherited VectorTool behaviour and supplying only a
' name, an icon and the image type to create.
Namespace Tools
    Public Class RectangleTool
        Inherits VectorTool

#Region "Members"

        Private pobjIcon As Image = LoadResourceImage("rectangle.gif")
#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub
#End Region

#Region "Properties"

        Public Overrides ReadOnly Property AssociatedIcon() As System.Drawing.Image
            Get
                Return pobjIcon
            End Get
        End Property
        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Rectangle"
            End Get
        End Property
#End Region

#Region "Methods"

        ''' <summary>
        ''' Wraps the dragged bounds in a new Rectangle image that covers exactly that area.
        ''' </summary>
        Protected Overrides Function AssociatedVectorImage(ByVal stBounds As System.Drawing.Rectangle) As Images.VectorImage
            Return New Images.Rectangle(stBounds)
        End Function
#End Region

    End Class
End Namespace
