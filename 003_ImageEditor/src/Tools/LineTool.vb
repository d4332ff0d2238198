' Draws a straight line by dragging. Mouse down fixes the start point and clears the selection.
' Each captured move replaces the preview with a new line from that start to the pointer. Mouse up
' selects the final line, records it for undo and switches the toolbar to the select/size tool.
' Subclasses change only the line type, through CreateLine.
Namespace Tools
    Public Class LineTool
        Inherits Tool

#Region "Members"

        Private pstFrom As Point
        Private pobjLine As Images.Line
        Private pobjIcon As Image = LoadResourceImage("line.gif")
#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub
#End Region

#Region "Properties"

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Line"
            End Get
        End Property
        Public Overrides ReadOnly Property AssociatedIcon() As System.Drawing.Image
            Get
                Return pobjIcon
            End Get
        End Property
        Protected Friend Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return Windows.Forms.Cursors.Cross
            End Get
        End Property
#End Region

#Region "Methods"

        Protected Friend Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            pobjLine = Nothing
            ' The start point stays fixed for the whole drag; every preview runs from here.
            pstFrom = e.Location
            Workspace.SelectedImages.Clear()
            CaptureEnabled = True
        End Sub
        Protected Friend Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
            ' Moves with no button pressed are ignored; capture is set in OnMouseDown and cleared
            ' in OnMouseUp.
            If CaptureEnabled = False Then Exit Sub

            ' The previous preview is removed first, so only the latest line stays in the image
            ' collection.
            If pobjLine IsNot Nothing Then
                Me.Workspace.Images.Remove(pobjLine)
            End If

            ' The line is built through CreateLine so a subclass can substitute its own line type
            ' while keeping this flow.
            pobjLine = CreateLine(pstFrom, e.Location)
            CopyFormattingTo(pobjLine)
            Workspace.Images.Add(pobjLine)
            Workspace.Invalidate()

        End Sub

        Protected Friend Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)

            CaptureEnabled = False

            ' A click with no movement leaves this Nothing, so nothing is created and the tool
            ' stays active.
            If pobjLine IsNot Nothing Then
                pobjLine.IsSelected = True
                Workspace.UndoHistory.ImageCreated(pobjLine)
                Workspace.Toolbar.CurrentTool = New SelectPositionSizeTool
                Workspace.Invalidate()
            End If
        End Sub
        Protected Friend Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        End Sub
        Protected Friend Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

        End Sub
        ''' <summary>
        ''' Overridable factory used on every mouse move; the base version returns a plain Line
        ''' between the two points.
        ''' </summary>
        Protected Overridable Function CreateLine(ByVal stFrom As System.Drawing.Point, ByVal stTo As System.Drawing.Point) As Images.Line
            Return New Images.Line(stFrom, stTo)
        End Function
#End Region

    End Class
End Namespace
