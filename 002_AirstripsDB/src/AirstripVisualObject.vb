Imports DatabaseObjects
Imports DatabaseObjects.SQL
Imports ImageEditor.Images

''' <summary>
''' One image of an airstrip's diagram: a row of AirstripVisualObject with its look, and for the
''' vector shapes its points as rows of AirstripVisualObjectPoint.
''' </summary>
Public Class AirstripVisualObject
    Inherits DatabaseObjectUsingAttributes

    ''' <summary>
    ''' The kind of image held, stored in the Type column.
    ''' </summary>
    Private Enum ImageTypeEnum
        Line = 1
        LineDirectional = 2
        Freehand = 3
        Rectangle = 4
        Ellipse = 5
        Triangle = 6
        Text = 7
        Predefined = 8
    End Enum

    Private Const pcstrPointTableName As String = "AirstripVisualObjectPoint"

    ''' <summary>
    ''' Built from the mapped fields and the point rows on first use when the row was loaded.
    ''' </summary>
    Private pobjImage As Image

    <FieldMapping("AirstripID")> Private pintAirstripID As Integer
    <FieldMapping("ZOrder")> Private pintZOrder As Integer
    <FieldMapping("Type")> Private pshtType As Short
    <FieldMapping("LocationX")> Private pintLocationX As Integer
    <FieldMapping("LocationY")> Private pintLocationY As Integer
    <FieldMapping("ScaleX")> Private pdblScaleX As Double
    <FieldMapping("ScaleY")> Private pdblScaleY As Double
    <FieldMapping("RotationDegrees")> Private pdblRotationDegrees As Double
    <FieldMapping("FillColor")> Private pintFillColor As Integer
    <FieldMapping("LineColor")> Private pintLineColor As Integer
    <FieldMapping("LineWidth")> Private pdblLineWidth As Double
    <FieldMapping("LineStyle")> Private pshtLineStyle As Short
    <FieldMapping("Text")> Private pstrText As String
    <FieldMapping("Font")> Private pbytFont() As Byte
    <FieldMapping("PredefinedType")> Private pshtPredefinedType As Short

    ''' <summary>
    ''' An object for a row that is about to be loaded.
    ''' </summary>
    Friend Sub New(ByVal objParent As AirstripVisualObjects)
        MyBase.New(objParent)
    End Sub

    ''' <summary>
    ''' A new, unsaved object holding objImage.
    ''' </summary>
    Friend Sub New(ByVal objParent As AirstripVisualObjects, ByVal objImage As Image)
        MyBase.New(objParent)
        pobjImage = objImage
    End Sub

    ''' <summary>
    ''' Its AirstripVisualObjectID once saved, else 0.
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            Return CInt(MyBase.DistinctValue)
        End Get
    End Property

    Public ReadOnly Property Image() As Image
        Get
            If pobjImage Is Nothing Then pobjImage = ImageCreate()
            Return pobjImage
        End Get
    End Property

    ''' <summary>
    ''' Place in the airstrip's z-order as last saved or loaded.
    ''' </summary>
    Friend ReadOnly Property ZOrder() As Integer
        Get
            Return pintZOrder
        End Get
    End Property

#Region "Save"
    ''' <summary>
    ''' Writes the image's row for the airstrip at the given place in the z-order, then replaces
    ''' its point rows.
    ''' </summary>
    Friend Shadows Sub Save(ByVal intAirstripID As Integer, ByVal intZOrder As Integer)
        Dim objImage As Image = Me.Image

        pintAirstripID = intAirstripID
        pintZOrder = intZOrder
        pshtType = ImageType(objImage)
        pintLocationX = objImage.Translation.X
        pintLocationY = objImage.Translation.Y
        pdblScaleX = objImage.ScaleX
        pdblScaleY = objImage.ScaleY
        pdblRotationDegrees = objImage.Rotation
        pintFillColor = objImage.FillColor.ToArgb
        pintLineColor = objImage.LineColor.ToArgb
        pdblLineWidth = objImage.LineWidth
        pshtLineStyle = CShort(objImage.LineStyle)
        pstrText = Nothing
        pbytFont = Nothing
        pshtPredefinedType = -1
        If TypeOf objImage Is TextualImage Then
            pstrText = CType(objImage, TextualImage).Text
            pbytFont = FontToBytes(CType(objImage, TextualImage).Font)
        ElseIf TypeOf objImage Is PredefinedImage Then
            pshtPredefinedType = PredefinedImageIndex(CType(objImage, PredefinedImage))
        End If
        MyBase.Save()

        PointsDelete()
        If TypeOf objImage Is VectorImage Then
            Dim stPoints() As Point = CType(objImage, VectorImage).Points
            For intIndex As Integer = 0 To stPoints.Length - 1
                Dim objInsert As New SQLInsert
                objInsert.TableName = pcstrPointTableName
                objInsert.Fields.Add("AirstripVisualObjectID", Me.ID)
                objInsert.Fields.Add("Index", intIndex)
                objInsert.Fields.Add("X", stPoints(intIndex).X)
                objInsert.Fields.Add("Y", stPoints(intIndex).Y)
                ParentDatabase.Transactions.ExecuteNonQuery(objInsert)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes this object's point rows.
    ''' </summary>
    Friend Sub PointsDelete()
        Dim objDelete As New SQLDelete
        objDelete.TableName = pcstrPointTableName
        objDelete.Where.Add("AirstripVisualObjectID", ComparisonOperator.EqualTo, Me.ID)
        ParentDatabase.Transactions.ExecuteNonQuery(objDelete)
    End Sub

    ''' <summary>
    ''' LineDirectional is tested before Line, which it inherits.
    ''' </summary>
    Private Shared Function ImageType(ByVal objImage As Image) As ImageTypeEnum
        If TypeOf objImage Is LineDirectional Then
            Return ImageTypeEnum.LineDirectional
        ElseIf TypeOf objImage Is Line Then
            Return ImageTypeEnum.Line
        ElseIf TypeOf objImage Is Freehand Then
            Return ImageTypeEnum.Freehand
        ElseIf TypeOf objImage Is ImageEditor.Images.Rectangle Then
            Return ImageTypeEnum.Rectangle
        ElseIf TypeOf objImage Is Ellipse Then
            Return ImageTypeEnum.Ellipse
        ElseIf TypeOf objImage Is Triangle Then
            Return ImageTypeEnum.Triangle
        ElseIf TypeOf objImage Is TextualImage Then
            Return ImageTypeEnum.Text
        ElseIf TypeOf objImage Is PredefinedImage Then
            Return ImageTypeEnum.Predefined
        End If
        Throw New NotSupportedException(objImage.Description & " cannot be saved.")
    End Function

    ''' <summary>
    ''' Index in AirstripsDatabase.PredefinedImages of the picture of the same kind.
    ''' </summary>
    Private Shared Function PredefinedImageIndex(ByVal objImage As PredefinedImage) As Short
        Dim objPredefinedImages As PredefinedImages = AirstripsDatabase.Instance.PredefinedImages
        For intIndex As Integer = 0 To objPredefinedImages.Count - 1
            If objPredefinedImages(intIndex) = objImage Then Return CShort(intIndex)
        Next
        Throw New NotSupportedException(objImage.Description & " is not a predefined image.")
    End Function

    Private Shared Function FontToBytes(ByVal objFont As Font) As Byte()
        Dim objStream As New System.IO.MemoryStream
        Dim objFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        objFormatter.Serialize(objStream, objFont)
        Return objStream.ToArray
    End Function
#End Region

#Region "Load"
    ''' <summary>
    ''' Rebuilds the stored image: its kind from its points, text and font or predefined picture,
    ''' then its position, scale, rotation and formatting.
    ''' </summary>
    Private Function ImageCreate() As Image
        Dim objImage As Image
        Dim stPoints() As Point = PointsLoad()

        Select Case CType(pshtType, ImageTypeEnum)
            Case ImageTypeEnum.Line
                objImage = New Line(stPoints(0), stPoints(1))
            Case ImageTypeEnum.LineDirectional
                objImage = New LineDirectional(stPoints(0), stPoints(1))
            Case ImageTypeEnum.Freehand
                objImage = New Freehand(stPoints)
            Case ImageTypeEnum.Rectangle
                objImage = New ImageEditor.Images.Rectangle(PointsBounds(stPoints))
            Case ImageTypeEnum.Ellipse
                objImage = New Ellipse(PointsBounds(stPoints))
            Case ImageTypeEnum.Triangle
                objImage = New Triangle(PointsBounds(stPoints))
            Case ImageTypeEnum.Text
                objImage = New StoredTextualImage(New Point(pintLocationX, pintLocationY), pstrText, FontFromBytes(pbytFont))
            Case Else
                objImage = AirstripsDatabase.Instance.PredefinedImages(pshtPredefinedType).Copy
        End Select

        objImage.Translation = New Point(pintLocationX, pintLocationY)
        objImage.ScaleX = pdblScaleX
        objImage.ScaleY = pdblScaleY
        objImage.Rotation = CSng(pdblRotationDegrees)
        objImage.FillColor = Color.FromArgb(pintFillColor)
        objImage.LineColor = Color.FromArgb(pintLineColor)
        objImage.LineWidth = CSng(pdblLineWidth)
        objImage.LineStyle = CType(pshtLineStyle, Drawing2D.DashStyle)

        Return objImage
    End Function

    ''' <summary>
    ''' The stored points in Index order; none for a saved object without points.
    ''' </summary>
    Private Function PointsLoad() As Point()
        Dim objPoints As New SortedList(Of Integer, Point)
        Dim objSelect As New SQLSelect

        objSelect.Fields.Add("Index")
        objSelect.Fields.Add("X")
        objSelect.Fields.Add("Y")
        objSelect.Tables.Add(pcstrPointTableName)
        objSelect.Where.Add("AirstripVisualObjectID", ComparisonOperator.EqualTo, Me.ID)

        ParentDatabase.Connection.Start()
        Dim objReader As System.Data.IDataReader = ParentDatabase.Connection.Execute(objSelect)
        While objReader.Read
            objPoints.Add(CInt(objReader("Index")), New Point(CInt(objReader("X")), CInt(objReader("Y"))))
        End While
        objReader.Close()
        ParentDatabase.Connection.Finished()

        Dim stPoints(objPoints.Count - 1) As Point
        objPoints.Values.CopyTo(stPoints, 0)
        Return stPoints
    End Function

    ''' <summary>
    ''' The box from (0,0) to the largest X and Y: stored points start at (0,0).
    ''' </summary>
    Private Shared Function PointsBounds(ByVal stPoints() As Point) As Drawing.Rectangle
        Dim intWidth As Integer = 0
        Dim intHeight As Integer = 0
        For Each stPoint As Point In stPoints
            intWidth = Math.Max(intWidth, stPoint.X)
            intHeight = Math.Max(intHeight, stPoint.Y)
        Next
        Return New Drawing.Rectangle(0, 0, intWidth, intHeight)
    End Function

    Private Shared Function FontFromBytes(ByVal bytFont() As Byte) As Font
        Dim objFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Return CType(objFormatter.Deserialize(New System.IO.MemoryStream(bytFont)), Font)
    End Function

    ''' <summary>
    ''' A text image rebuilt from its row; TextualImage's constructor is open only to its kind.
    ''' </summary>
    Private Class StoredTextualImage
        Inherits TextualImage

        Friend Sub New(ByVal stLocation As Point, ByVal strText As String, ByVal objFont As Font)
            MyBase.New(stLocation, strText, objFont)
        End Sub
    End Class
#End Region

End Class
