Namespace Images

  Partial Public Class TextualImage

    ''' <summary>
    ''' paints the text in its font and line colour through the image's transformation, measuring
    ''' the untransformed size first if it is not known yet
    ''' </summary>
    ''' <param name="objGraphics">graphics context to render the text into</param>
    ''' <param name="objPaintArgs">the brushes and pens built from this image's formatting</param>
    Protected Overrides Sub OnPaintContents(ByVal objGraphics As System.Drawing.Graphics, ByVal objPaintArgs As PaintArgs)
      If pstUnTransformedSize.IsEmpty Then
        pstUnTransformedSize = System.Drawing.Size.Ceiling(objGraphics.MeasureString(pstrText, pobjFont))
      End If

      objGraphics.Transform = CreateTransform()
      objGraphics.DrawString(pstrText, pobjFont, objPaintArgs.LineBrush, 0, 0)
    End Sub

  End Class

End Namespace
