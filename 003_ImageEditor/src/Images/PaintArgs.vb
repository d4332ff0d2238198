' Turns an image's current formatting into ready-made GDI+ drawing objects for paint code. The
' constructor reads the image's line color, width, dash style, zoom, fill color and fill
' capability once. The properties then return those cached objects, so later changes to the image
' do not affect an existing instance.
Namespace Images

    Public Class PaintArgs
        Inherits EventArgs

#Region "Members"

        Private pobjLinePen As Pen = Nothing
        Private pobjLineBrush As Brush = Nothing
        Private pobjFillBrush As Brush = Nothing
#End Region

#Region "Constructors"

        Friend Sub New(ByVal objImage As Image)
            MyBase.New()
            pobjLinePen = New Pen(objImage.LineColor)
            ' The pen width is scaled by the zoom level so lines keep their proportion on screen;
            ' for example, a line width of 2 at zoom level 2 gives a pen 4 units wide.
            pobjLinePen.Width = objImage.LineWidth * objImage.ZoomLevel
            pobjLinePen.DashStyle = objImage.LineStyle

            pobjLineBrush = New SolidBrush(objImage.LineColor)

            ' Both conditions must hold for a fill brush to be created; otherwise it stays
            ' Nothing.
            If objImage.FillColor <> Color.Transparent And objImage.CanFill Then
                pobjFillBrush = New SolidBrush(objImage.FillColor)
            End If
        End Sub
#End Region

#Region "Properties"

        Public ReadOnly Property LinePen() As Pen
            Get
                Return pobjLinePen
            End Get
        End Property
        Public ReadOnly Property LineBrush() As Brush
            Get
                Return pobjLineBrush
            End Get
        End Property
        Public ReadOnly Property FillBrushEnabled() As Boolean
            Get
                ' Callers should check this before using FillBrush, because FillBrush can be
                ' Nothing.
                Return (pobjFillBrush IsNot Nothing)
            End Get
        End Property
        Public ReadOnly Property FillBrush() As Brush
            Get
                Return pobjFillBrush
            End Get
        End Property

#End Region

    End Class
End Namespace
