' Draws a freehand stroke by dragging. Mouse down starts a new point list at the press position
' and clears the selection. Each captured mouse move appends the pointer position and swaps the
' on-screen preview for a Freehand built from every point so far. Mouse up marks the last preview
' selected, records it in the undo history and switches the toolbar to the select/size tool. Key
' events are ignored.
Namespace Tools
    Public Class FreehandTool
        Inherits Tool

#Region "Members"
        Private pstPoints() As Point
        Private pobjFreeHand As Images.Freehand
        Private pobjIcon As Image = LoadResourceImage("freehand.gif")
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
                Return "Freehand"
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
            pobjFreeHand = Nothing
            ' ReDim to upper bound 0 gives a one-element array, so every stroke starts with only
            ' the press point.
            ReDim pstPoints(0)
            pstPoints(0) = e.Location
            Workspace.SelectedImages.Clear()
            CaptureEnabled = True
        End Sub
        Protected Friend Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
            ' Moves with no button pressed are ignored; capture is turned on in OnMouseDown and
            ' off in OnMouseUp.
            If CaptureEnabled = False Then Exit Sub

            ' The previous preview is removed before the rebuilt stroke is added, so the
            ' collection holds only one copy of the stroke.
            If pobjFreeHand IsNot Nothing Then
                Me.Workspace.Images.Remove(pobjFreeHand)
            End If

            ' Preserve keeps the existing points while the array grows by one; for example, 3
            ' points (upper bound 2) become upper bound 3, and the new position goes into index 3.
            ReDim Preserve pstPoints(pstPoints.Length)
            pstPoints(pstPoints.Length - 1) = e.Location

            pobjFreeHand = New Images.Freehand(pstPoints)
            CopyFormattingTo(pobjFreeHand)
            Workspace.Images.Add(pobjFreeHand)
            Workspace.Invalidate()

        End Sub

        Protected Friend Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)

            CaptureEnabled = False

            ' A press and release with no movement leaves this Nothing, so no image is created and
            ' the tool stays active.
            If pobjFreeHand IsNot Nothing Then
                pobjFreeHand.IsSelected = True
                Workspace.UndoHistory.ImageCreated(pobjFreeHand)
                Workspace.Toolbar.CurrentTool = New SelectPositionSizeTool
                Workspace.Invalidate()
            End If
        End Sub
        Protected Friend Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        End Sub
        Protected Friend Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

        End Sub
#End Region

    End Class
End Namespace
