Imports System.Drawing.Drawing2D
Imports ImageEditor
Imports ImageEditor.Tools

''' <summary>
''' A workspace whose mouse input the tests can drive, joined to its toolbar as the main form
''' joins them.
''' </summary>
Public Class TestWorkspace
    Inherits Workspace

    ''' <summary>
    ''' The toolbar these tests drive; after the constructor links it, the tests set its tools and
    ''' combo boxes and the workspace picks them up, as the drawing tests show.
    ''' </summary>
    Public ReadOnly Bar As New Toolbar

    Public Sub New()
        Toolbar = Bar
    End Sub

    ''' <summary>
    ''' Simulates a left-button drag: a press with click count 1, two moves with count 0, then a
    ''' release. For (10,10) to (40,30) the pointer passes (25,20) on the way. When both points are
    ''' equal the moves are skipped, which gives the plain click the line test needs.
    ''' </summary>
    Public Sub Drag(ByVal stFrom As Point, ByVal stTo As Point)
        OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, stFrom.X, stFrom.Y, 0))
        If stFrom <> stTo Then
            OnMouseMove(New MouseEventArgs(MouseButtons.Left, 0, (stFrom.X + stTo.X) \ 2, (stFrom.Y + stTo.Y) \ 2, 0))
            OnMouseMove(New MouseEventArgs(MouseButtons.Left, 0, stTo.X, stTo.Y, 0))
        End If
        OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, stTo.X, stTo.Y, 0))
    End Sub

    ''' <summary>
    ''' Adds a 20x20 rectangle at the given corner.
    ''' </summary>
    Public Function AddBox(ByVal intX As Integer, ByVal intY As Integer) As ImageEditor.Images.Image
        ' The box spans from (intX,intY) to (intX+20,intY+20). The grip test relies on this: a box
        ' at (10,10) has its bottom-right corner at (30,30).
        Dim objBox As New ImageEditor.Images.Rectangle(New Rectangle(intX, intY, 20, 20))
        objBox.LineColor = Color.Black
        objBox.LineWidth = 1
        ' Adding through Images raises ImageAdded and puts the new box last, on top of the
        ' stacking order.
        Images.Add(objBox)
        Return objBox
    End Function

    ''' <summary>
    ''' The toolbar's combo boxes in order: fill colour, line colour, line width, line style.
    ''' </summary>
    Public Function Combos() As ComboBox()
        Dim objList As New List(Of ComboBox)
        ' Strips are sorted by Name so the combos come back in a fixed order. Any hosted control
        ' that is not an ImageComboBox must be a ComboBox, or DirectCast throws
        ' InvalidCastException.
        For Each objStrip As ToolStrip In Bar.Controls.OfType(Of ToolStrip)().OrderBy(Function(o) o.Name)
            For Each objHost As ToolStripControlHost In objStrip.Items.OfType(Of ToolStripControlHost)()
                If Not TypeOf objHost.Control Is ImageComboBox Then objList.Add(DirectCast(objHost.Control, ComboBox))
            Next
        Next
        Return objList.ToArray
    End Function
End Class

Public Class WorkspaceTests

    ''' <summary>
    ''' Copies the images in enumeration order, which runs back to front: "Bring to Front" moves an
    ''' image to the end of this array.
    ''' </summary>
    Private Function Order(ByVal ws As Workspace) As ImageEditor.Images.Image()
        Dim objList As New List(Of ImageEditor.Images.Image)
        For Each objImage As ImageEditor.Images.Image In ws.Images
            objList.Add(objImage)
        Next
        Return objList.ToArray
    End Function

    <Fact>
    Public Sub AddingAndRemovingImages_RaisesImageAddedAndImageDeleted()
        Dim ws As New TestWorkspace
        Dim objEvents As New List(Of String)
        AddHandler ws.ImageAdded, Sub(o) objEvents.Add("added")
        AddHandler ws.ImageDeleted, Sub(o) objEvents.Add("deleted")
        ' ImageAdded fires inside AddBox, before Remove raises ImageDeleted, so the two events
        ' arrive in that order.
        ws.Images.Remove(ws.AddBox(0, 0))
        Assert.Equal(New String() {"added", "deleted"}, objEvents.ToArray)
    End Sub

    <Fact>
    Public Sub SelectedImagesDelete_ThenUndo_PutsTheImagesBack()
        Dim ws As New TestWorkspace
        Dim objA = ws.AddBox(0, 0), objB = ws.AddBox(50, 0), objC = ws.AddBox(100, 0)
        objA.IsSelected = True
        objC.IsSelected = True
        ws.SelectedImagesDelete()
        Assert.Equal({objB}, Order(ws))
        ws.Undo()
        ' Undo puts A and C back at their former places on either side of B, not at the end.
        Assert.Equal({objB, objA, objC}, Order(ws))
        ws.Undo() ' nothing left to undo: no error
    End Sub

    <Fact>
    Public Sub EditorMenu_ZOrderCommandsReorderImages_AndDeleteRemoves()
        Dim ws As New TestWorkspace
        Dim objMenu As New ToolStripMenuItem("Editor")
        Dim objA = ws.AddBox(0, 0), objB = ws.AddBox(50, 0), objC = ws.AddBox(100, 0)
        ws.AttachDropDownMenuTo(objMenu)
        ' Items are matched on their exact text, including the ampersand mnemonic; First throws if
        ' no item matches.
        Dim Click = Sub(strText As String) objMenu.DropDownItems.Cast(Of ToolStripItem)().First(Function(o) o.Text = strText).PerformClick()
        objA.IsSelected = True
        ' Each command moves only the selected image. A steps over B (A,B,C to B,A,C), then goes
        ' to the end (B,C,A), then to the start (A,B,C).
        Click("Bring &Forward")
        Assert.Equal({objB, objA, objC}, Order(ws))
        Click("Bring to &Front")
        Assert.Equal({objB, objC, objA}, Order(ws))
        Click("Send to Bac&k")
        Assert.Equal({objA, objB, objC}, Order(ws))
        objA.IsSelected = False
        objC.IsSelected = True
        ' With only C selected, it swaps places with the image below it: A,B,C becomes A,C,B.
        Click("Send &Backwards")
        Assert.Equal({objA, objC, objB}, Order(ws))
        Click("Select &All")
        Click("&Delete")
        Assert.Equal(0, ws.Images.Count)
    End Sub

    <Fact>
    Public Sub CreateReportBitmap_PaintsTheImages_AndCropsAndFlagsPastTheMaximum()
        ' A plain Workspace with no toolbar is enough to paint a report bitmap.
        Dim ws As New Workspace
        Dim objBox As New ImageEditor.Images.Rectangle(New Rectangle(100, 100, 20, 20))
        objBox.LineColor = Color.Black
        objBox.FillColor = Color.Red
        ws.Images.Add(objBox)
        Dim objResult = ws.CreateReportBitmap()
        Assert.False(objResult.BitmapIsCropped)
        ' The bitmap starts at the images' top-left point (100,100). A 20x20 box with a 1-pixel
        ' line needs 21x21 pixels, so (20,20) is on the black edge and (10,10) is in the red fill.
        Assert.Equal(New Size(21, 21), objResult.Bitmap.Size)
        Assert.Equal(Color.Black.ToArgb, DirectCast(objResult.Bitmap, Bitmap).GetPixel(20, 20).ToArgb)
        Assert.Equal(Color.Red.ToArgb, DirectCast(objResult.Bitmap, Bitmap).GetPixel(10, 10).ToArgb)

        ' The 5000-wide rectangle moves the origin to (0,0), so the red interior is now at
        ' (110,110). The width goes past the maximum, so the bitmap is cut and flagged.
        ws.Images.Add(New ImageEditor.Images.Rectangle(New Rectangle(0, 0, 5000, 30)))
        objResult = ws.CreateReportBitmap()
        Assert.True(objResult.BitmapIsCropped)
        Assert.True(objResult.Bitmap.Width < 5000)
        Assert.Equal(Color.Red.ToArgb, DirectCast(objResult.Bitmap, Bitmap).GetPixel(110, 110).ToArgb)
    End Sub

    <Fact>
    Public Sub RectangleDrag_CreatesOneSelectedImageWithToolbarFormatting_ThenSelectToolIsCurrent()
        Dim ws As New TestWorkspace
        Dim objCombos = ws.Combos()
        DirectCast(objCombos(0), ColorComboBox).SelectedColor = Color.Yellow
        DirectCast(objCombos(1), ColorComboBox).SelectedColor = Color.Blue
        objCombos(2).SelectedIndex = 2
        ' Combo order is fill, line, width, style. Style index 1 gives Dash here; in the toolbar
        ' test, index 2 gives Dot.
        objCombos(3).SelectedIndex = 1
        ws.Bar.CurrentTool = New RectangleTool
        ' The new image takes the drag's start point as its location and takes its formatting from
        ' the toolbar as it stands when the drag begins.
        ws.Drag(New Point(10, 10), New Point(40, 30))

        Assert.Equal(1, ws.Images.Count)
        Dim objImage = ws.Images(0)
        Assert.True(objImage.IsSelected)
        Assert.Equal(New Point(10, 10), objImage.Location)
        Assert.Equal(Color.Blue, objImage.LineColor)
        Assert.Equal(Color.Yellow, objImage.FillColor)
        Assert.Equal(DirectCast(objCombos(2), LineWidthComboBox).SelectedLineWidth.PointSize, objImage.LineWidth)
        Assert.Equal(DashStyle.Dash, objImage.LineStyle)
        ' Once a shape is drawn, the workspace goes back to the select tool.
        Assert.IsType(Of SelectPositionSizeTool)(ws.CurrentTool)
        ' The whole drawing is one undo step.
        ws.Undo()
        Assert.Equal(0, ws.Images.Count)
    End Sub

    <Fact>
    Public Sub LineDrag_CreatesOneLine_AndAClickWithoutMoveCreatesNone()
        Dim ws As New TestWorkspace
        ws.Bar.CurrentTool = New LineTool
        ws.Drag(New Point(5, 5), New Point(5, 5))
        Assert.Equal(0, ws.Images.Count)
        ws.Drag(New Point(5, 5), New Point(60, 45))
        Assert.Equal(1, ws.Images.Count)
        Assert.IsType(Of ImageEditor.Images.Line)(ws.Images(0))
        Assert.True(ws.Images(0).IsSelected)
        Assert.IsType(Of SelectPositionSizeTool)(ws.CurrentTool)

        ' A pointed line whose ends meet (a drag back to its start) still paints.
        ws.Images.Add(New ImageEditor.Images.LineDirectional(New Point(50, 50), New Point(50, 50)))
        Assert.NotNull(ws.CreateReportBitmap().Bitmap)
    End Sub

    <Fact>
    Public Sub SelectTool_ClickSelectsTopmost_DragMovesSelection_AndRectangleSelects()
        ' No tool is set, so drags select and move images.
        Dim ws As New TestWorkspace
        Dim objMoved As New List(Of ImageEditor.Images.Image)
        AddHandler ws.ImageMoved, Sub(o) objMoved.Add(o)
        Dim objA = ws.AddBox(10, 10), objB = ws.AddBox(15, 15), objC = ws.AddBox(200, 200)

        ' (20,20) lies inside A (10–30) and inside B (15–35). B was added later and is on top, so
        ' only B is chosen.
        ws.Drag(New Point(20, 20), New Point(20, 20))
        Assert.False(objA.IsSelected)
        Assert.True(objB.IsSelected)

        ' Moving the pointer (+30,+10) moves B from (15,15) to (45,25). The drag had two moves,
        ' but ImageMoved fires once.
        ws.Drag(New Point(20, 20), New Point(50, 30))
        Assert.Equal(New Point(45, 25), objB.Location)
        Assert.Equal(New Point(10, 10), objA.Location)
        Assert.Equal({objB}, objMoved.ToArray)

        ' A drag that starts on empty space draws a selection rectangle. Touching A only at its
        ' corner (10–12) is enough to select it, and B is deselected.
        ws.Drag(New Point(0, 0), New Point(12, 12))
        Assert.True(objA.IsSelected)
        Assert.False(objB.IsSelected)
        Assert.False(objC.IsSelected)

        ' Zoomed in, a corner set is the corner shown.
        ws.ZoomLevel = 2
        objC.Location = New Point(300, 100)
        Assert.Equal(New Point(300, 100), objC.Location)
    End Sub

    <Fact>
    Public Sub GripDrag_ResizesTheImage_AndUndoRestoresTheSize()
        Dim ws As New TestWorkspace
        Dim objSized As ImageEditor.Images.Image = Nothing
        AddHandler ws.ImageSized, Sub(o) objSized = o
        Dim objBox = ws.AddBox(10, 10)
        objBox.IsSelected = True
        ' bottom-right grip: the 6x6 square just past the bottom-right corner (30,30)
        ws.Drag(New Point(32, 32), New Point(52, 42))
        ' The drag adds (20,10) to the 20x20 box, making it 40x30. That gives scales of 2.0 and
        ' 1.5, while the top-left corner stays at (10,10).
        Assert.Equal(2.0, objBox.ScaleX, 3)
        Assert.Equal(1.5, objBox.ScaleY, 3)
        Assert.Equal(New Point(10, 10), objBox.Location)
        Assert.Same(objBox, objSized)
        ws.Undo()
        Assert.Equal(1.0, objBox.ScaleX, 3)
        Assert.Equal(1.0, objBox.ScaleY, 3)
    End Sub

    <Fact>
    Public Sub RotateTool_RotatesTheSelection_AndRemoveRotationUndoesIt()
        Dim ws As New TestWorkspace
        Dim objRotated As ImageEditor.Images.Image = Nothing
        AddHandler ws.ImageRotated, Sub(o) objRotated = o
        Dim objBox = ws.AddBox(10, 10)
        objBox.IsSelected = True
        ws.Bar.CurrentTool = New RotateTool
        ' a quarter turn clockwise around the centre (20,20)
        ws.Drag(New Point(40, 20), New Point(20, 40))
        ' Measured from the centre (20,20), the pointer starts at 0° and ends at 90°, with y
        ' growing downward.
        Assert.Equal(90.0F, objBox.Rotation, 1)
        Assert.Same(objBox, objRotated)
        ' This resets the rotation without using the undo stack.
        ws.UnRotateSelectedImages()
        Assert.Equal(0.0F, objBox.Rotation)
    End Sub

    <Fact>
    Public Sub ToolbarColourWidthAndStyle_ReachTheSelectedImages()
        Dim ws As New TestWorkspace
        Dim objStyled As New List(Of ImageEditor.Images.Image)
        AddHandler ws.ImageStyleChanged, Sub(o) objStyled.Add(o)
        Dim objA = ws.AddBox(0, 0), objB = ws.AddBox(50, 0)
        objA.IsSelected = True
        Dim objCombos = ws.Combos()
        ' Each of the four combo changes reaches only the selected A and raises ImageStyleChanged
        ' once, giving a count of 4. B keeps the black line AddBox gave it.
        DirectCast(objCombos(0), ColorComboBox).SelectedColor = Color.Green
        DirectCast(objCombos(1), ColorComboBox).SelectedColor = Color.Red
        objCombos(2).SelectedIndex = 3
        objCombos(3).SelectedIndex = 2
        Assert.Equal(Color.Green, objA.FillColor)
        Assert.Equal(Color.Red, objA.LineColor)
        Assert.Equal(DirectCast(objCombos(2), LineWidthComboBox).SelectedLineWidth.PointSize, objA.LineWidth)
        Assert.Equal(DashStyle.Dot, objA.LineStyle)
        Assert.Equal(Color.Black, objB.LineColor)
        Assert.Equal(4, objStyled.Count)
    End Sub

End Class
