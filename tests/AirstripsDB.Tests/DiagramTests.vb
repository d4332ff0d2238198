Imports System.Drawing.Drawing2D
Imports AirstripsDB
Imports ImageEditor.Images

''' <summary>
''' Saves airstrip diagrams, reconnects and checks that each image comes back with its type, its
''' geometry, its style and its place in the drawing order.
''' </summary>
Public Class DiagramTests
    Inherits TestDatabase

    ''' <summary>
    ''' TextualImage is built by the editor's text tool; the test makes one the same way.
    ''' </summary>
    Private Class TestText
        Inherits TextualImage
        ''' <summary>
        ''' Passes the location, text and font straight to the TextualImage constructor. Loaded text
        ''' is checked with IsAssignableFrom, because the image that comes back need not be a
        ''' TestText.
        ''' </summary>
        Public Sub New(ByVal stLocation As Point, ByVal strText As String, ByVal objFont As Font)
            MyBase.New(stLocation, strText, objFont)
        End Sub
    End Class

    ''' <summary>
    ''' Connects again before looking the airstrip up by name, so the assertions run against what a
    ''' new connection reads from the database.
    ''' </summary>
    Private Function Reload(ByVal strName As String) As Airstrip
        Connect()
        Return Db.Airstrips(strName)
    End Function

    <Fact>
    Public Sub DiagramComesBackWithItsImagesAndRunwayImage()
        Dim objAirstrip As Airstrip = Db.Airstrips.Add()
        objAirstrip.Name = "Diagram Strip"
        ' A direction of 90 reads back as Direction1 9 (see below), the heading in tens of
        ' degrees.
        objAirstrip.Runways(0).Direction = New RunwayDirection(90)
        objAirstrip.Runways(0).Length = 650
        objAirstrip.Runways(0).Surface = "Grass"
        ' With the surface set to "Grass", the image created for the runway comes back as an
        ' AirstripGrass. It is created before any other image is added and is counted among
        ' VisualObjects, so it loads at index 0.
        Dim objRunwayImage As AirstripImage = objAirstrip.Runways(0).ImageCreate()
        ' Only the translation is set here. The ScaleY of 0.5 checked after loading is not set by
        ' the test, so it comes from the runway image itself.
        objRunwayImage.Translation = New Point(300, 310)

        ' After loading, the translation equals the first point, (10, 20), and the points list
        ' must match exactly.
        Dim objLine As New LineDirectional(New Point(10, 20), New Point(110, 70))
        objLine.LineColor = Color.Red
        objLine.LineWidth = 3
        objLine.LineStyle = DashStyle.Dash
        objAirstrip.VisualObjects.Add(objLine)

        ' GenericSansSerif maps to a family that depends on the system, so the loaded font is
        ' compared by name with this font rather than with a fixed string.
        Dim objText As New TestText(New Point(40, 50), "Gate", New Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold))
        objText.TextColor = Color.Blue
        objText.Rotation = 30
        objAirstrip.VisualObjects.Add(objText)

        ' Works on a copy, so the shared predefined image at index 4 is left unchanged. The loaded
        ' image is checked against that entry's runtime type.
        Dim objPicture As PredefinedImage = CType(Db.PredefinedImages(4).Copy, PredefinedImage)
        objPicture.Translation = New Point(5, 6)
        objPicture.ScaleX = 0.25
        objPicture.ScaleY = 0.75
        objPicture.Rotation = -45
        objAirstrip.VisualObjects.Add(objPicture)

        ' Qualified in full because Drawing.Rectangle is also in scope. Its translation after
        ' loading is the top-left corner, (20, 30).
        Dim objRectangle As New ImageEditor.Images.Rectangle(New Drawing.Rectangle(20, 30, 60, 40))
        objRectangle.FillColor = Color.Green
        objAirstrip.VisualObjects.Add(objRectangle)
        objAirstrip.Save()

        ' The expected order after loading is runway image, line, text, picture, rectangle, which
        ' is the order in which they were added.
        objAirstrip = Reload("Diagram Strip")
        Dim objImages As New List(Of Image)(objAirstrip.VisualObjects)
        Assert.Equal(5, objImages.Count)

        Dim objRunwayLoaded As AirstripGrass = Assert.IsType(Of AirstripGrass)(objImages(0))
        Assert.Same(objRunwayLoaded, objAirstrip.Runways(0).Image)
        ' AssociatedRunwayImage maps a runway's image back to its runway and gives Nothing for any
        ' other image.
        Assert.Same(objAirstrip.Runways(0), objAirstrip.VisualObjects.AssociatedRunwayImage(objRunwayLoaded))
        Assert.Null(objAirstrip.VisualObjects.AssociatedRunwayImage(objImages(1)))
        Assert.Equal(New Point(300, 310), objRunwayLoaded.Translation)
        Assert.Equal(0.5, objRunwayLoaded.ScaleY, 6)
        Assert.Equal(9, objRunwayLoaded.Direction.Direction1)

        Dim objLineLoaded As LineDirectional = Assert.IsType(Of LineDirectional)(objImages(1))
        Assert.Equal(objLine.Points, objLineLoaded.Points)
        Assert.Equal(New Point(10, 20), objLineLoaded.Translation)
        Assert.Equal(Color.Red.ToArgb, objLineLoaded.LineColor.ToArgb)
        Assert.Equal(3.0F, objLineLoaded.LineWidth)
        Assert.Equal(DashStyle.Dash, objLineLoaded.LineStyle)

        Dim objTextLoaded As TextualImage = Assert.IsAssignableFrom(Of TextualImage)(objImages(2))
        Assert.Equal("Gate", objTextLoaded.Text)
        Assert.Equal(objText.Font.Name, objTextLoaded.Font.Name)
        Assert.Equal(14.0F, objTextLoaded.Font.Size)
        Assert.Equal(FontStyle.Bold, objTextLoaded.Font.Style)
        Assert.Equal(Color.Blue.ToArgb, objTextLoaded.TextColor.ToArgb)
        Assert.Equal(New Point(40, 50), objTextLoaded.Translation)
        Assert.Equal(30.0F, objTextLoaded.Rotation)

        Assert.IsType(Db.PredefinedImages(4).GetType, objImages(3))
        Assert.Equal(New Point(5, 6), objImages(3).Translation)
        Assert.Equal(0.25, objImages(3).ScaleX, 6)
        Assert.Equal(0.75, objImages(3).ScaleY, 6)
        Assert.Equal(-45.0F, objImages(3).Rotation)

        Dim objRectangleLoaded As ImageEditor.Images.Rectangle = Assert.IsType(Of ImageEditor.Images.Rectangle)(objImages(4))
        Assert.Equal(objRectangle.Points, objRectangleLoaded.Points)
        Assert.Equal(New Point(20, 30), objRectangleLoaded.Translation)
        Assert.Equal(Color.Green.ToArgb, objRectangleLoaded.FillColor.ToArgb)

        ' An image deleted before the next save is gone after it; the others keep their order.
        objAirstrip.VisualObjects.Delete(objImages(1))
        ' Deleting the line leaves runway image, text, picture and rectangle; the picture at index
        ' 2 is not checked.
        objAirstrip.Save()
        objAirstrip = Reload("Diagram Strip")
        objImages = New List(Of Image)(objAirstrip.VisualObjects)
        Assert.Equal(4, objImages.Count)
        Assert.IsType(Of AirstripGrass)(objImages(0))
        Assert.IsAssignableFrom(Of TextualImage)(objImages(1))
        Assert.IsType(Of ImageEditor.Images.Rectangle)(objImages(3))

        ' A runway image cleared from its runway is gone too, also straight after loading.
        Assert.True(objAirstrip.Runways(0).ImageIsSet)
        ' The airstrip is reloaded before ImageClear, so the clear is applied to a runway image
        ' that was just read from the database.
        objAirstrip = Reload("Diagram Strip")
        objAirstrip.Runways(0).ImageClear()
        objAirstrip.Save()
        objAirstrip = Reload("Diagram Strip")
        Assert.False(objAirstrip.Runways(0).ImageIsSet)
        ' Three images remain: text, picture and rectangle.
        Assert.Equal(3, New List(Of Image)(objAirstrip.VisualObjects).Count)
    End Sub

    <Fact>
    Public Sub ZOrderOnTheWorkspaceIsSaved()
        Dim objAirstrip As Airstrip = Db.Airstrips.Add()
        objAirstrip.Name = "Layered Strip"
        ' As in frmMain, every image added to the workspace (Bring to Front adds it again) goes to VisualObjects.
        Dim objWorkspace As New ImageEditor.Workspace
        ' ImageAdded is routed into VisualObjects, so every add to the workspace, including the
        ' one made by BringToFront, reaches the airstrip.
        AddHandler objWorkspace.ImageAdded, AddressOf objAirstrip.VisualObjects.Add
        Dim objBottom As New Ellipse(New Drawing.Rectangle(0, 0, 10, 10))
        Dim objTop As New Freehand(New Point() {New Point(1, 1), New Point(5, 9), New Point(7, 2)})
        For Each objImage As Image In New Image() {objBottom, objTop}
            objWorkspace.Images.Add(objImage)
        Next
        ' After this call the ellipse is on top. The reload returns two images with the Freehand
        ' first, so adding an image that is already present moves it to the end instead of adding
        ' it twice, and the list runs from bottom to top.
        objBottom.BringToFront()
        objAirstrip.Save()

        Dim objImages As New List(Of Image)(Reload("Layered Strip").VisualObjects)
        Assert.Equal(2, objImages.Count)
        Assert.IsType(Of Freehand)(objImages(0))
        Assert.Equal(objTop.Points, CType(objImages(0), Freehand).Points)
        Assert.IsType(Of Ellipse)(objImages(1))
    End Sub
End Class
