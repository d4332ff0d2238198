' Rectangle-drawing tool that places ellipses; the inherited VectorTool behaviour is reused, and
' only the name, icon and created image type differ.
Namespace Tools
    Public Class EllipseTool
        Inherits VectorTool

#Region "Members"

        Private pobjIcon As Image = LoadResourceImage("ellipse.gif")
#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub
#End Region

#Region "Methods"

        ''' <summary>
        ''' Given the bounding rectangle of the current drag, this returns a new Ellipse that fills
        ''' exactly those bounds.
        ''' </summary>
        Protected Overrides Function AssociatedVectorImage(ByVal stBounds As Rectangle) As Images.VectorImage
            Return New Images.Ellipse(stBounds)
        End Function
#End Region

#Region "Properties"

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Ellipse"
            End Get
        End Property
        Public Overrides ReadOnly Property AssociatedIcon() As System.Drawing.Image
            Get
                Return pobjIcon
            End Get
        End Property
#End Region

    End Class
End Namespace
