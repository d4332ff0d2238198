' Base for airstrip pictures: a metafile stretched to a runway length, rotated to a runway
' direction and labelled at both ends with runway numbers. Construction sets a default length of
' 1000 and stores the text inset and colour. Direction turns the rotation into a RunwayDirection
' and back. Painting draws the metafile first, then the near-end number upright at the bottom and
' the far-end number turned 180 degrees at the top.
Imports ImageEditor.Images

Public MustInherit Class AirstripImage
    Inherits MetaFile

    ''' <summary>
    ''' Colour and distance from the picture's ends used for both runway numbers; both are fixed at
    ''' construction.
    ''' </summary>
    Private pstTextColor As Drawing.Color
    Private pintTextInset As Integer
    Friend Sub New(ByVal objImage As System.Drawing.Imaging.Metafile, ByVal intTextInset As Integer)
        MyClass.New(objImage, intTextInset, Drawing.Color.White)
    End Sub

    Friend Sub New(ByVal objImage As System.Drawing.Imaging.Metafile, ByVal intTextInset As Integer, ByVal stTextColor As Drawing.Color)
        MyBase.New(objImage)
        ' Default length: ScaleY becomes 1000 / 1300, about 0.77.
        Length = 1000
        pintTextInset = intTextInset
        pstTextColor = stTextColor
    End Sub

    Public WriteOnly Property Length() As Integer
        Set(ByVal Value As Integer)
            ' Length maps to vertical scale only, with 1300 as the length at scale 1; for example
            ' 1950 gives ScaleY 1.5. Width is untouched.
            ScaleY = Value / 1300
        End Set
    End Property


    Public Property Direction() As RunwayDirection
        Get
            ' Rotation is brought into 0..359 first. VB's Mod keeps the sign and binds tighter
            ' than +, so -90 gives 360 + (-90) = 270. It is then reduced Mod 180, so both ends of
            ' a runway give the same direction: 270 becomes 90.
            Dim intRotation As Integer = CInt(Rotation)
            If intRotation < 0 Then
                intRotation = 360 + intRotation Mod 360
            Else
                intRotation = intRotation Mod 360
            End If
            Return New RunwayDirection(intRotation Mod 180)
        End Get
        Set(ByVal Value As RunwayDirection)
            ' Setting the direction turns the picture to the first end's heading.
            Rotation = Value.Direction1InDegrees
        End Set
    End Property

    Protected Overrides Sub OnPaintContents(ByVal objGraphics As System.Drawing.Graphics, ByVal objPaintArgs As ImageEditor.Images.PaintArgs)
        MyBase.OnPaintContents(objGraphics, objPaintArgs)
        Dim objFont As New Drawing.Font(ParentWorkspace.Font.FontFamily, 8, Drawing.FontStyle.Bold)
        ' The label is drawn in the picture's own untransformed coordinates, so its position is
        ' worked out from UnTransformedSize.
        objGraphics.Transform = CreateTransform()
        Dim objRunwayDirection As New RunwayDirection(CInt(RotationRelative))
        Dim objSize As Drawing.Size = UnTransformedSize()
        Dim objTransform As Drawing.Drawing2D.Matrix
        Dim objBrush As New Drawing.SolidBrush(pstTextColor)
        ' The width of "00" is used to centre both labels and the height to place the far one.
        Dim objTextSize As Drawing.SizeF = objGraphics.MeasureString("00", objFont, 100)
        Try
            ' First number is centred horizontally and sits pintTextInset above the bottom edge.
            objGraphics.DrawString(objRunwayDirection.Direction1String, objFont, objBrush, _
                                        objSize.Width / 2 - objTextSize.Width / 2, objSize.Height - pintTextInset)
        Catch Ex As Runtime.InteropServices.ExternalException
            ' This is Ok as we seem to be getting these exceptions when the user clicks
            ' on a border
        End Try

        objTransform = New Drawing.Drawing2D.Matrix()
        ' The far-end number is turned upside down about the centre of its text box, then moved so
        ' it is centred and its baseline sits near the top edge at the inset distance.
        objTransform.RotateAt(180, New Drawing.PointF(objTextSize.Width / 2, objTextSize.Height / 2), Drawing.Drawing2D.MatrixOrder.Append)
        objTransform.Translate(objSize.Width / 2 - objTextSize.Width / 2, _
                                         -objTextSize.Height + pintTextInset, Drawing.Drawing2D.MatrixOrder.Append)
        ' ApplyTransformations is called on the local matrix before it is set on the graphics,
        ' because this matrix replaces the one set by CreateTransform.
        ApplyTransformations(objTransform)
        objGraphics.Transform = objTransform
        Try
            objGraphics.DrawString(objRunwayDirection.Direction2String, objFont, objBrush, _
                               0, 0)
        Catch Ex As Runtime.InteropServices.ExternalException
            ' This is Ok as we seem to be getting these exceptions when the user clicks
            ' on a border
        End Try
        objTransform.Dispose()
        objBrush.Dispose()
        objFont.Dispose()
    End Sub
End Class
