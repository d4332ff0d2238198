''' <summary>
''' Supplies the value types and fixed lookup lists behind an airstrip database, plus an importer
''' that fills it from a fixed-width text file. Coordinate and RunwayDirection share one pattern: a
''' -1 field marks a null value, Null() builds one, IsNull tests it, the value getters throw
''' MethodAccessException on it, and = treats Nothing as equal to a null instance. GPSPosition gives
''' its coordinates to storage as text through private FieldMapping properties, and RunwayDirection
''' does the same with the integer of its first end. Strip3Import parses every record first, then
''' turns each record's text into a new airstrip through these Parse methods, saves it, and raises
''' Progress and PercentageCompleted as it goes.
''' </summary>
Public Class Categories
    Implements IEnumerable(Of Category)

    Private pobjList As List(Of Category)

    ''' <summary>
    ''' Fills the list with three fixed categories; the constructor is Friend and nothing else adds
    ''' to the list, so callers outside the assembly can only enumerate it.
    ''' </summary>
    Friend Sub New()
        pobjList = New List(Of Category)
        pobjList.Add(New Category("Public"))
        pobjList.Add(New Category("Private"))
        pobjList.Add(New Category("Unlicenced"))
    End Sub

    ''' <summary>
    ''' Both enumerators hand out the inner list's own enumerator, so enumeration order is the order
    ''' of the Add calls above.
    ''' </summary>
    Private Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pobjList.GetEnumerator()
    End Function

    Private Function GetEnumeratorTyped() As System.Collections.Generic.IEnumerator(Of Category) Implements System.Collections.Generic.IEnumerable(Of Category).GetEnumerator
        Return pobjList.GetEnumerator()
    End Function
End Class

Public Class Category
    Private pstrName As String

    Friend Sub New(ByVal strName As String)
        pstrName = strName
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return pstrName
        End Get
    End Property
End Class

''' <summary>
''' One latitude or longitude held as whole degrees and decimal minutes, with pintDegrees = -1
''' marking a null coordinate that has no value.
''' </summary>
<CLSCompliant(True)> _
Public Class Coordinate
    Public Enum PolarDirection
        North = 0
        East = 1
        South = 2
        West = 3
    End Enum

    ''' <summary>
    ''' Defaults to North (0), so before a direction is assigned IsLatitude is true and Degrees is
    ''' range-checked against 90.
    ''' </summary>
    Private peDirection As PolarDirection
    ''' <summary>
    ''' -1 is the null marker tested by IsNull and by the Direction, Degrees and Minutes getters;
    ''' accepted values run from 0 to 180.
    ''' </summary>
    Private pintDegrees As Integer
    Private psngMinutes As Single

    ''' <summary>
    ''' Parses text like "S27 30.5": the first character picks the direction, and the rest is split
    ''' on spaces into degrees "27" and minutes "30.5". The direction must be set first because the
    ''' Degrees setter takes its 0–90 or 0–180 limit from it. The degrees must follow the letter
    ''' directly, with exactly one space before the minutes. Text with no space fails on
    ''' astrCoordinate(1), and non-numeric parts fail in the implicit string-to-number conversion.
    ''' </summary>
    Public Sub New(ByVal strCoordinate As String)
        DirectionInternal = strCoordinate.Chars(0)
        Dim astrCoordinate() As String = strCoordinate.Substring(1).Split(" ")
        Degrees = astrCoordinate(0).Trim
        Minutes = astrCoordinate(1).Trim
    End Sub

    ''' <summary>
    ''' Builds the null coordinate that Null() returns; peDirection stays North and psngMinutes
    ''' stays 0.
    ''' </summary>
    Private Sub New()
        pintDegrees = -1
    End Sub

    ''' <summary>
    ''' Maps the enum to and from its letter. The setter accepts either case and throws for any
    ''' other character, which lets the constructor's input and ToString's output use the same
    ''' letters.
    ''' </summary>
    Private Property DirectionInternal() As Char
        Get
            Select Case peDirection
                Case PolarDirection.North
                    Return "N"
                Case PolarDirection.West
                    Return "W"
                Case PolarDirection.East
                    Return "E"
                Case PolarDirection.South
                    Return "S"
            End Select
        End Get

        Set(ByVal Value As Char)
            Select Case Char.ToUpper(Value)
                Case "N"
                    peDirection = PolarDirection.North
                Case "S"
                    peDirection = PolarDirection.South
                Case "E"
                    peDirection = PolarDirection.East
                Case "W"
                    peDirection = PolarDirection.West
                Case Else
                    Throw New ArgumentException("Direction not specified")
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The getter throws on a null coordinate; the setter writes the enum directly and does not
    ''' clear the null state.
    ''' </summary>
    Public Property Direction() As PolarDirection
        Get
            If pintDegrees = -1 Then _
                    Throw New MethodAccessException()

            Return peDirection
        End Get

        Set(ByVal Value As PolarDirection)
            peDirection = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike Direction, this does not check for null, so a null coordinate reports 'N'.
    ''' </summary>
    Public ReadOnly Property DirectionChar() As Char
        Get
            Return DirectionInternal
        End Get
    End Property

    ''' <summary>
    ''' The limit depends on the current direction: 0–180 for East and West, 0–90 for North and
    ''' South. For the four defined directions a negative value throws, so a setter call cannot
    ''' bring back the -1 marker.
    ''' </summary>
    Public Property Degrees() As Integer
        Get
            If pintDegrees = -1 Then _
                Throw New MethodAccessException()

            Return pintDegrees
        End Get
        Set(ByVal Value As Integer)
            If Me.IsLongitude Then
                If Value < 0 Or Value > 180 Then Throw New ArgumentException()
            ElseIf Me.IsLatitude Then
                If Value < 0 Or Value > 90 Then Throw New ArgumentException()
            End If
            pintDegrees = Value
        End Set
    End Property

    ''' <summary>
    ''' Minutes must lie in [0, 60): 59.9 is accepted and 60 throws. The setter only stores the
    ''' value and carries nothing into Degrees.
    ''' </summary>
    Public Property Minutes() As Single
        Get
            If pintDegrees = -1 Then _
                Throw New MethodAccessException()

            Return psngMinutes
        End Get

        Set(ByVal Value As Single)
            If Value < 0 Or Value >= 60 Then Throw New ArgumentException()
            psngMinutes = Value
        End Set
    End Property

    ''' <summary>
    ''' Exactly one of IsLongitude and IsLatitude is true for each defined direction, and the
    ''' Degrees setter uses them to pick its limit.
    ''' </summary>
    Public ReadOnly Property IsLongitude() As Boolean
        Get
            Return (peDirection = PolarDirection.East) Or _
                    (peDirection = PolarDirection.West)
        End Get
    End Property

    Public ReadOnly Property IsLatitude() As Boolean
        Get
            Return (peDirection = PolarDirection.North) Or _
                    (peDirection = PolarDirection.South)
        End Get
    End Property

    ''' <summary>
    ''' Signed decimal degrees: degrees plus minutes/60, negated for South and West. For example,
    ''' S27 30.0 gives -(27 + 0.5) = -27.5 and E153 15.0 gives 153.25. On a null coordinate it
    ''' throws through the Degrees getter.
    ''' </summary>
    Public ReadOnly Property Value() As Double
        Get
            Dim dblValue As Double = Degrees + Minutes / 60

            If Direction = PolarDirection.South Or _
                Direction = PolarDirection.West Then _
                dblValue = -dblValue

            Return dblValue
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the text the constructor accepts: the letter, then degrees zero-padded to 2 digits
    ''' for latitude or 3 for longitude, a space, and minutes formatted as "00.0". S9 30.0 becomes
    ''' "S09 30.0" and E153 5.2 becomes "E153 05.2". Minutes are rounded to one decimal place, so
    ''' reparsing can give a slightly different value. A null coordinate gives an empty string,
    ''' which GPSPosition stores and reads back as null.
    ''' </summary>
    Public Overrides Function ToString() As String
        If Me.IsNull Then Return String.Empty

        ' PadRight on an empty string builds the custom numeric format "00" or "000" from the
        ' width below.
        Return DirectionInternal & _
                    Degrees.ToString(String.Empty.PadRight(PolarDirectionDegreesMaxLength, "0")) & _
                    " " & _
                    Minutes.ToString("00.0")
    End Function

    ''' <summary>
    ''' Degree-field width: 2 digits for latitude, whose maximum is 90, and 3 for longitude, whose
    ''' maximum is 180.
    ''' </summary>
    Private Function PolarDirectionDegreesMaxLength() As Integer
        Select Case peDirection
            Case PolarDirection.East
                Return 3
            Case PolarDirection.North
                Return 2
            Case PolarDirection.South
                Return 2
            Case PolarDirection.West
                Return 3
        End Select
    End Function

    ''' <summary>
    ''' 9 is the longest text ToString produces: the letter, 3 degree digits, a space and 4 minute
    ''' characters, as in "E153 05.2". A latitude takes 8 characters.
    ''' </summary>
    Public Shared ReadOnly Property MaxLength() As Integer
        Get
            Return 9
        End Get
    End Property

    ''' <summary>
    ''' Same as the constructor. It has no empty-string case, so "" fails at Chars(0) instead of
    ''' returning Null().
    ''' </summary>
    Public Shared Function Parse(ByVal strCoordinate As String) As Coordinate
        Return New Coordinate(strCoordinate)
    End Function

    Public ReadOnly Property IsNull() As Boolean
        Get
            Return pintDegrees = -1
        End Get
    End Property

    ''' <summary>
    ''' Each call returns a new instance, so test for null with IsNull or =, not with Is.
    ''' </summary>
    Public Shared Function Null() As Coordinate
        Return New Coordinate()
    End Function

    ''' <summary>
    ''' Equality is by value. Nothing and a null coordinate count as equal, as do two null
    ''' coordinates, and a null coordinate never equals a set one. Otherwise degrees, minutes and
    ''' direction must all match, with minutes compared as exact Single values.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal objCoordinate1 As Coordinate, ByVal objCoordinate2 As Coordinate) As Boolean
        Return Equals(objCoordinate1, objCoordinate2)
    End Operator

    Public Overloads Shared Operator <>(ByVal objCoordinate1 As Coordinate, ByVal objCoordinate2 As Coordinate) As Boolean
        Return Not Equals(objCoordinate1, objCoordinate2)
    End Operator

    Private Shared Overloads Function Equals(ByVal objCoordinate1 As Coordinate, ByVal objCoordinate2 As Coordinate) As Boolean
        If objCoordinate1 Is Nothing Then
            Return objCoordinate2.IsNull
        ElseIf objCoordinate2 Is Nothing Then
            Return objCoordinate1.IsNull
        End If

        ' The both-null test must run before the either-null test. Once both tests pass, neither
        ' side is null, so the throwing getters below are reached only with values present.
        If objCoordinate1.IsNull And objCoordinate2.IsNull Then Return True
        If objCoordinate1.IsNull Or objCoordinate2.IsNull Then Return False

        Return (objCoordinate1.Degrees = objCoordinate2.Degrees) And (objCoordinate1.Minutes = objCoordinate2.Minutes) And (objCoordinate1.Direction = objCoordinate2.Direction)
    End Function
End Class

''' <summary>
''' A latitude/longitude pair. Within this class neither field is ever Nothing: the public
''' constructor and setters reject Nothing, and the other paths assign either Coordinate.Null() or a
''' parsed coordinate.
''' </summary>
Public Class GPSPosition
    Private pobjLongitude As Coordinate
    Private pobjLatitude As Coordinate

    ''' <summary>
    ''' Takes latitude first and longitude second, the reverse of the field order and of ToString.
    ''' </summary>
    Public Sub New(ByVal objLatitude As Coordinate, ByVal objLongitude As Coordinate)
        If objLongitude Is Nothing Or objLatitude Is Nothing Then _
                Throw New ArgumentNullException()

        pobjLongitude = objLongitude
        pobjLatitude = objLatitude
    End Sub

    ''' <summary>
    ''' Creates a position whose two coordinates are both null; Null() relies on it.
    ''' </summary>
    Private Sub New()
        pobjLongitude = Coordinate.Null()
        pobjLatitude = Coordinate.Null()
    End Sub

    ''' <summary>
    ''' Longitude as text for the field mapped as "Longitude". The getter returns "" for a null
    ''' coordinate and the setter turns "" back into Coordinate.Null(), so a missing value survives
    ''' a save and load. Any other text goes through the Coordinate constructor and throws if it is
    ''' malformed.
    ''' </summary>
    <DatabaseObjects.FieldMapping("Longitude")> Private Property LongitudeString() As String
        Get
            Return pobjLongitude.ToString()
        End Get
        Set(ByVal Value As String)
            If Value = String.Empty Then
                pobjLongitude = Coordinate.Null()
            Else
                pobjLongitude = New Coordinate(Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rejects Nothing; assign Coordinate.Null() to clear the value instead.
    ''' </summary>
    Public Property Longitude() As Coordinate
        Get
            Return pobjLongitude
        End Get
        Set(ByVal Value As Coordinate)
            If Value Is Nothing Then Throw New ArgumentNullException()

            pobjLongitude = Value
        End Set
    End Property

    ''' <summary>
    ''' Same empty-string round trip as LongitudeString, for the "Latitude" field.
    ''' </summary>
    <DatabaseObjects.FieldMapping("Latitude")> Private Property LatitudeString() As String
        Get
            Return pobjLatitude.ToString()
        End Get
        Set(ByVal Value As String)
            If Value = String.Empty Then
                pobjLatitude = Coordinate.Null()
            Else
                pobjLatitude = New Coordinate(Value)
            End If
        End Set
    End Property

    Public Property Latitude() As Coordinate
        Get
            Return pobjLatitude
        End Get
        Set(ByVal Value As Coordinate)
            If Value Is Nothing Then Throw New ArgumentNullException()

            pobjLatitude = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows longitude before latitude; a null coordinate appears as empty text after its label.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return "Longitude: " + Longitude.ToString + _
            " Latitude: " + Latitude.ToString
    End Function

    ''' <summary>
    ''' A position counts as null if either coordinate is null, so one missing half makes the whole
    ''' position null.
    ''' </summary>
    Public Function IsNull() As Boolean
        Return pobjLatitude.IsNull Or pobjLongitude.IsNull
    End Function

    Public Shared Function Null() As GPSPosition
        Return New GPSPosition()
    End Function

    ''' <summary>
    ''' Arguments are latitude first, then longitude. Neither may be empty, because the Coordinate
    ''' constructor has no empty case.
    ''' </summary>
    Public Shared Function Parse(ByVal strLatitude As String, ByVal strLongitude As String) As GPSPosition
        Return New GPSPosition(New Coordinate(strLatitude), New Coordinate(strLongitude))
    End Function

    Public Overloads Shared Operator =(ByVal objGPSPosition1 As GPSPosition, ByVal objGPSPosition2 As GPSPosition) As Boolean
        Return Equals(objGPSPosition1, objGPSPosition2)
    End Operator

    Public Overloads Shared Operator <>(ByVal objGPSPosition1 As GPSPosition, ByVal objGPSPosition2 As GPSPosition) As Boolean
        Return Not Equals(objGPSPosition1, objGPSPosition2)
    End Operator

    ''' <summary>
    ''' Any two null positions are equal, even if the halves they do hold differ. Otherwise each
    ''' half is compared with Coordinate's =, which applies its own null rules.
    ''' </summary>
    Private Shared Overloads Function Equals(ByVal objGPSPosition1 As GPSPosition, ByVal objGPSPosition2 As GPSPosition) As Boolean
        If objGPSPosition1 Is Nothing Then
            Return objGPSPosition2.IsNull
        ElseIf objGPSPosition2 Is Nothing Then
            Return objGPSPosition1.IsNull
        End If

        If objGPSPosition1.IsNull And objGPSPosition2.IsNull Then Return True

        Return (objGPSPosition1.Longitude = objGPSPosition2.Longitude) And (objGPSPosition1.Latitude = objGPSPosition2.Latitude)
    End Function
End Class

''' <summary>
''' A runway's two opposite ends in tens of degrees (1–36), as in 09/27. pintDirection1 = -1 marks
''' null, and pintDirection2 is set only together with pintDirection1 in the Direction1 setter.
''' </summary>
<CLSCompliant(True)> _
Public Class RunwayDirection
    Private Const pcintNullDirection As Integer = -1
    Private pintDirection1 As Integer
    Private pintDirection2 As Integer

    ''' <summary>
    ''' The Boolean only selects this overload and its value is never read; pintDirection2 stays 0.
    ''' </summary>
    Private Sub New(ByVal bIsNull As Boolean)
        pintDirection1 = pcintNullDirection
    End Sub

    ''' <summary>
    ''' Me.New(0) resolves to the Integer constructor, so a default runway is 36/18, not null.
    ''' </summary>
    Public Sub New()
        Me.New(0)
    End Sub

    ''' <summary>
    ''' Rounds degrees to the nearest ten, with a remainder of 5 or more rounding up: 274 → 27
    ''' (27/09), 275 → 28 (28/10), 355 → 36. From 365 upwards the result exceeds 36, and the
    ''' Direction1 setter throws.
    ''' </summary>
    Public Sub New(ByVal intDirectionInDegrees As Integer)
        Dim intDirection As Integer = intDirectionInDegrees \ 10
        If intDirectionInDegrees Mod 10 >= 5 Then intDirection += 1
        Direction1 = intDirection
    End Sub

    ''' <summary>
    ''' Storage-facing form that holds only the first end, with -1 for null. The setter sends every
    ''' other value through Direction1 so the opposite end is rebuilt after loading.
    ''' </summary>
    <DatabaseObjects.FieldMapping("Direction")> _
    Private Property Direction() As Integer
        Get
            Return pintDirection1
        End Get

        Set(ByVal Value As Integer)
            If Value = pcintNullDirection Then
                pintDirection1 = pcintNullDirection
            Else
                Direction1 = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets both ends 18 apart (180°) and stores 0 as 36. For example, 9 → 09/27, 18 → 18/36, 27 →
    ''' 27/09, and 0 or 36 → 36/18. Values below 0 or above 36 throw.
    ''' </summary>
    Public Property Direction1() As Integer
        Get
            If pintDirection1 = pcintNullDirection Then _
                    Throw New MethodAccessException()

            Return pintDirection1
        End Get
        Set(ByVal Value As Integer)
            If Value < 0 Then Throw New ArgumentException()
            If Value = 0 Then
                pintDirection1 = 36
                pintDirection2 = 18
            ElseIf Value < 18 Then
                pintDirection1 = Value
                pintDirection2 = Value + 18
            ElseIf Value = 18 Then
                pintDirection1 = Value
                pintDirection2 = 36
            ElseIf Value < 36 Then
                pintDirection1 = Value
                pintDirection2 = Value - 18
            ElseIf Value = 36 Then
                pintDirection1 = 36
                pintDirection2 = 18
            Else
                Throw New ArgumentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Two-digit text such as "09"; on a null runway it throws through Direction1.
    ''' </summary>
    Public ReadOnly Property Direction1String() As String
        Get
            Return Direction1.ToString("00")
        End Get
    End Property

    Public ReadOnly Property Direction2() As Integer
        Get
            If pintDirection1 = pcintNullDirection Then _
                    Throw New MethodAccessException()

            Return pintDirection2
        End Get
    End Property

    Public ReadOnly Property Direction2String() As String
        Get
            Return Direction2.ToString("00")
        End Get
    End Property

    ''' <summary>
    ''' Converts back to degrees, so 27 → 270. The stored 36 gives 360, never 0.
    ''' </summary>
    Public ReadOnly Property Direction1InDegrees() As Integer
        Get
            Return Direction1 * 10
        End Get
    End Property

    ''' <summary>
    ''' Formats as "09/27". A null runway gives an empty string, which Parse turns back into Null().
    ''' </summary>
    Public Overrides Function ToString() As String
        If Me.IsNull Then Return String.Empty

        Return Direction1String + "/" + Direction2String
    End Function

    Public ReadOnly Property IsNull() As Boolean
        Get
            Return pintDirection1 = pcintNullDirection
        End Get
    End Property

    Public Shared Function Null() As RunwayDirection
        Return New RunwayDirection(True)
    End Function

    ''' <summary>
    ''' Reads only the part before "/", so "09/27" and "09" both give 09/27 and the second end is
    ''' recomputed. VB's implicit conversion multiplies that text by 10 before the degree
    ''' constructor rounds it, so "09" → 90 → 9.
    ''' </summary>
    Public Shared Function Parse(ByVal strDirection As String) As RunwayDirection
        If strDirection = String.Empty Then Return RunwayDirection.Null()
        Return New RunwayDirection(Integer.Parse(strDirection.Split("/")(0) * 10))
    End Function

    Public Overloads Shared Operator =(ByVal objDirection1 As RunwayDirection, ByVal objDirection2 As RunwayDirection) As Boolean
        Return Equals(objDirection1, objDirection2)
    End Operator

    Public Overloads Shared Operator <>(ByVal objDirection1 As RunwayDirection, ByVal objDirection2 As RunwayDirection) As Boolean
        Return Not Equals(objDirection1, objDirection2)
    End Operator

    ''' <summary>
    ''' Compares only pintDirection1, since the second end is derived from it. A null side holds -1,
    ''' so it can never match a set runway.
    ''' </summary>
    Private Shared Overloads Function Equals(ByVal objDirection1 As RunwayDirection, ByVal objDirection2 As RunwayDirection) As Boolean
        If objDirection1 Is Nothing Then
            Return objDirection2.IsNull
        ElseIf objDirection2 Is Nothing Then
            Return objDirection1.IsNull
        End If

        If objDirection1.IsNull And objDirection2.IsNull Then Return True

        Return (objDirection1.pintDirection1 = objDirection2.pintDirection1)
    End Function
End Class

''' <summary>
''' A state abbreviation; the Friend constructor means instances can be created only inside this
''' assembly.
''' </summary>
Public Class State
    Private pstrAbbreviation As String

    Friend Sub New(ByVal strAbbreviation As String)
        pstrAbbreviation = strAbbreviation
    End Sub

    Public ReadOnly Property Abbreviation() As String
        Get
            Return pstrAbbreviation
        End Get
    End Property
End Class

''' <summary>
''' Fixed list of eight abbreviations, enumerated in the order they are added below.
''' </summary>
Public Class States
    Implements IEnumerable(Of State)

    Private pobjList As List(Of State)

    Friend Sub New()
        pobjList = New List(Of State)
        pobjList.Add(New State("ACT"))
        pobjList.Add(New State("NSW"))
        pobjList.Add(New State("NT"))
        pobjList.Add(New State("QLD"))
        pobjList.Add(New State("SA"))
        pobjList.Add(New State("TAS"))
        pobjList.Add(New State("VIC"))
        pobjList.Add(New State("WA"))
    End Sub

    Private Function GetEnumeratorTyped() As System.Collections.Generic.IEnumerator(Of State) Implements System.Collections.Generic.IEnumerable(Of State).GetEnumerator
        Return pobjList.GetEnumerator()
    End Function

    Private Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pobjList.GetEnumerator()
    End Function
End Class

''' <summary>
''' Reads a fixed-width airstrip file and adds each record whose name is not yet in the database. It
''' reports each outcome through Progress and overall advance through PercentageCompleted.
''' </summary>
Class Strip3Import
    Inherits FixedWidthParser(Of Strip3Import.Record)
    Implements IImporter

    Friend Sub New(ByVal strPath As String)
        ' 509 matches the sum of the widths declared on Record's fields (4 + 19 + … + 59).
        ' HeaderLinesToSkip is set here, before Start calls Parse.
        MyBase.New(strPath, 509)
        HeaderLinesToSkip = 1
    End Sub

    ''' <summary>
    ''' Parses the whole file up front, then handles records one at a time. A record whose name
    ''' already exists is left untouched and reported as a warning. Any exception while building or
    ''' saving one airstrip is reported as an error, and the loop moves on. The percentage counts
    ''' every record, skipped and failed ones included: with 3 records it reports 33, 67 and 100,
    ''' because CType rounds the Double.
    ''' </summary>
    Private Sub Start() Implements IImporter.Start
        Dim objRecords As List(Of Record) = Parse()
        Dim intRecordsImported As Integer = 0

        For Each objRecord As Record In objRecords
            ' Cancellation is checked only between records, so the airstrip in progress finishes
            ' first, and no further percentage is raised after cancelling.
            If pbCancel Then Exit Sub

            If AirstripsDatabase.Instance.Airstrips.Exists(objRecord.Name) Then
                RaiseEvent Progress("Airstrip '" + objRecord.Name + "' already exists. The airstrip was not updated.", IImporter.ProgressType.Warning)
            Else
                Try
                    Dim objAirstrip As Airstrip
                    objAirstrip = AirstripsDatabase.Instance.Airstrips.Add()
                    objAirstrip.Name = objRecord.Name
                    ' The Area text becomes the abbreviation, cut to the configured maximum
                    ' length.
                    objAirstrip.Abbreviation = StringLimit(objRecord.Area, Options.AirstripAbbreviationMaxLength)
                    objAirstrip.Category = objRecord.Category
                    ' On a failed parse TryParse outputs Date.MinValue, and VB copies that back
                    ' into the property passed ByRef.
                    Date.TryParse(objRecord.LastInspectionDate, objAirstrip.LastInspectionDate)
                    ' Latitude comes first. Empty or malformed coordinate text throws here and
                    ' sends the whole record to the Catch.
                    objAirstrip.Location = GPSPosition.Parse(objRecord.Latitude, objRecord.Longitude)
                    objAirstrip.Elevation = ParseFeet(objRecord.Elevation)
                    ' Each yes/no field sets its flag when the text contains YES anywhere and
                    ' keeps the full text as the matching comment, so "YES - CONES" gives True
                    ' plus that note.
                    objAirstrip.Windsock = ParseYesNo(objRecord.WindSock)
                    objAirstrip.WindsockComments = objRecord.WindSock
                    objAirstrip.Markers = ParseYesNo(objRecord.Markers)
                    objAirstrip.MarkersComments = objRecord.Markers
                    objAirstrip.Lighting = ParseYesNo(objRecord.Lighting)
                    objAirstrip.LightingComments = objRecord.Lighting
                    objAirstrip.Fuel = ParseYesNo(objRecord.Fuel)
                    objAirstrip.FuelComments = objRecord.Fuel
                    ' An empty direction gives a null RunwayDirection. Lengths and widths that are
                    ' empty or not plain integers become 0.
                    objAirstrip.Runways(0).Direction = RunwayDirection.Parse(objRecord.Strip1Direction)
                    objAirstrip.Runways(0).Length = ParseInteger(objRecord.Strip1Length)
                    objAirstrip.Runways(0).Width = ParseInteger(objRecord.Strip1RunwayWidth)
                    objAirstrip.Runways(0).StripWidth = ParseInteger(objRecord.Strip1StripWidth)
                    objAirstrip.Runways(0).Slope = objRecord.Strip1Slope
                    objAirstrip.Runways(0).Surface = objRecord.Surface
                    objAirstrip.Runways(1).Direction = RunwayDirection.Parse(objRecord.Strip2Direction)
                    objAirstrip.Runways(1).Length = ParseInteger(objRecord.Strip2Length)
                    objAirstrip.Runways(1).Width = ParseInteger(objRecord.Strip2RunwayWidth)
                    objAirstrip.Runways(1).StripWidth = ParseInteger(objRecord.Strip2StripWidth)
                    objAirstrip.Runways(1).Slope = objRecord.Strip2Slope
                    ' The second runway gets the shared surface only when the record lists a
                    ' second direction.
                    If objRecord.Strip2Direction <> String.Empty Then _
                            objAirstrip.Runways(1).Surface = objRecord.Surface
                    ' Only the first reference group is copied, and its distance and altitude keep
                    ' just their leading digits.
                    objAirstrip.Reference.Track = objRecord.Reference1Track
                    objAirstrip.Reference.Distance = ParseNauticalMiles(objRecord.Reference1Distance)
                    objAirstrip.Reference.LowestSafeAltitude = ParseFeet(objRecord.Reference1LowestSafeAltitude)
                    ' When an owner is present, the comments open with an "Owner:" line and a
                    ' blank line, and the record's own comments follow.
                    If objRecord.Owner <> String.Empty Then _
                        objAirstrip.Comments = "Owner: " + objRecord.Owner + vbCrLf + vbCrLf
                    objAirstrip.Comments += objRecord.Comments
                    objAirstrip.Save()
                    RaiseEvent Progress("Airstrip '" + objAirstrip.Name + "' was imported successfully.", IImporter.ProgressType.Information)
                Catch e As Exception
                    RaiseEvent Progress("Airstrip '" + objRecord.Name + "' failed to be imported." + vbCr + e.Message + vbCr + e.StackTrace, IImporter.ProgressType.Error)
                End Try
            End If

            intRecordsImported += 1
            RaiseEvent PercentageCompleted(CType((intRecordsImported / objRecords.Count) * 100, Integer))
        Next
    End Sub

    ''' <summary>
    ''' Keeps the first intMaxLength characters, so "ABCDEFG" with 3 gives "ABC"; shorter text is
    ''' returned unchanged.
    ''' </summary>
    Private Function StringLimit(ByVal strString As String, ByVal intMaxLength As Integer) As String
        If strString.Length > intMaxLength Then
            Return strString.Substring(0, intMaxLength)
        Else
            Return strString
        End If
    End Function

    ''' <summary>
    ''' Case-insensitive substring test against a list that holds only "YES": "yes, orange" → True,
    ''' while "NO" and "" → False.
    ''' </summary>
    Private Function ParseYesNo(ByVal strValue As String) As Boolean
        strValue = strValue.ToUpper()

        For Each strYesValue As String In New String() {"YES"}
            If strValue.Contains(strYesValue.ToUpper()) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Nautical miles and feet are read the same way: leading digits only, then ParseInteger. So
    ''' "25NM" → 25 and "3500FT" → 3500, while text that starts with a non-digit, such as " 25" or
    ''' "N/A", gives 0.
    ''' </summary>
    Private Function ParseNauticalMiles(ByVal strValue As String) As Integer
        Return ParseInteger(ExtractInteger(strValue))
    End Function

    Private Function ParseFeet(ByVal strValue As String) As Integer
        Return ParseInteger(ExtractInteger(strValue))
    End Function

    ''' <summary>
    ''' Empty text returns 0 before parsing. Unparseable text also ends as 0, because TryParse sets
    ''' its output to 0 on failure.
    ''' </summary>
    Private Function ParseInteger(ByVal strValue As String) As Integer
        Dim intValue As Integer = 0
        If strValue = String.Empty Then Return intValue
        Integer.TryParse(strValue, intValue)
        Return intValue
    End Function

    ''' <summary>
    ''' Collects digits from the start and stops at the first non-digit, so "12A34" gives "12"; a
    ''' sign or decimal point ends the scan.
    ''' </summary>
    Private Function ExtractInteger(ByVal strValue As String) As String
        Dim strInteger As String = String.Empty
        Dim chCharacter As Char

        For Each chCharacter In strValue
            If Not Char.IsDigit(chCharacter) Then Exit For
            strInteger &= chCharacter
        Next

        Return strInteger
    End Function

    ''' <summary>
    ''' Gives the base parser a new, empty Record whenever it asks for one.
    ''' </summary>
    Protected Overrides Function ObjectToLoad() As Record
        Return New Record()
    End Function

    ''' <summary>
    ''' Each field carries its width, and the widths total 509 characters, the length passed to the
    ''' base constructor. Skip takes the first four characters and is not read by Start.
    ''' </summary>
    Friend Class Record
        <FixedWidthASCIIString(4)> Private Skip As String = String.Empty
        <FixedWidthASCIIString(19)> Public Name As String
        <FixedWidthASCIIString(19)> Public Area As String
        <FixedWidthASCIIString(10)> Public Category As String
        <FixedWidthASCIIString(8)> Public LastInspectionDate As String
        <FixedWidthASCIIString(8)> Public Latitude As String
        <FixedWidthASCIIString(9)> Public Longitude As String
        <FixedWidthASCIIString(5)> Public Strip1Direction As String
        <FixedWidthASCIIString(4)> Public Strip1Length As String
        <FixedWidthASCIIString(3)> Public Strip1RunwayWidth As String
        <FixedWidthASCIIString(3)> Public Strip1StripWidth As String
        <FixedWidthASCIIString(19)> Public Strip1Slope As String
        <FixedWidthASCIIString(5)> Public Strip2Direction As String
        <FixedWidthASCIIString(4)> Public Strip2Length As String
        <FixedWidthASCIIString(3)> Public Strip2RunwayWidth As String
        <FixedWidthASCIIString(3)> Public Strip2StripWidth As String
        <FixedWidthASCIIString(19)> Public Strip2Slope As String
        <FixedWidthASCIIString(19)> Public Surface As String
        <FixedWidthASCIIString(19)> Public Elevation As String
        <FixedWidthASCIIString(19)> Public WindSock As String
        <FixedWidthASCIIString(19)> Public Markers As String
        <FixedWidthASCIIString(19)> Public Lighting As String
        <FixedWidthASCIIString(19)> Public Fuel As String
        <FixedWidthASCIIString(20)> Public Reference1Track As String
        <FixedWidthASCIIString(14)> Public Reference1Distance As String
        <FixedWidthASCIIString(10)> Public Reference1LowestSafeAltitude As String
        <FixedWidthASCIIString(20)> Public Reference2Track As String
        <FixedWidthASCIIString(14)> Public Reference2Distance As String
        <FixedWidthASCIIString(10)> Public Reference2LowestSafeAltitude As String
        <FixedWidthASCIIString(20)> Public Reference3Track As String
        <FixedWidthASCIIString(14)> Public Reference3Distance As String
        <FixedWidthASCIIString(10)> Public Reference3LowestSafeAltitude As String
        <FixedWidthASCIIString(59)> Public Owner As String
        <FixedWidthASCIIString(59)> Public Comments As String
    End Class

    Public Event PercentageCompleted As IImporter.PercentageCompletedEventHandler Implements IImporter.PercentageCompleted
    Public Event Progress As IImporter.ProgressEventHandler Implements IImporter.Progress

    ''' <summary>
    ''' Set by Cancel and checked at the top of each record in Start. Nothing resets it, so an
    ''' instance stays cancelled.
    ''' </summary>
    Private pbCancel As Boolean = False

    Private Sub Cancel() Implements IImporter.Cancel
        pbCancel = True
    End Sub
End Class

''' <summary>
''' A named runway surface paired with its predefined airstrip image; two surfaces are equal when
''' their names match.
''' </summary>
Public Class Surface
    Private pstrName As String
    Private pobjAssociatedAirstrip As AirstripImage

    Friend Sub New(ByVal strName As String, ByVal objAssociatedAirstrip As AirstripImage)
        pstrName = strName
        pobjAssociatedAirstrip = objAssociatedAirstrip
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return pstrName
        End Get
    End Property

    Public ReadOnly Property AssociatedAirstrip() As AirstripImage
        Get
            Return pobjAssociatedAirstrip
        End Get
    End Property

    ''' <summary>
    ''' Surface-to-surface = compares names but returns False if either side is Nothing, so two
    ''' Nothing surfaces also compare unequal.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal objSurface As Surface, ByVal objOtherSurface As Surface) As Boolean
        Return AreEqual(objSurface, objOtherSurface)
    End Operator

    Public Overloads Shared Operator <>(ByVal objSurface As Surface, ByVal objOtherSurface As Surface) As Boolean
        Return Not AreEqual(objSurface, objOtherSurface)
    End Operator

    ''' <summary>
    ''' Comparing with a string matches Name directly; Surfaces uses this for its lookups.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal objSurface As Surface, ByVal strOtherSurface As String) As Boolean
        Return objSurface.Name = strOtherSurface
    End Operator

    Public Overloads Shared Operator <>(ByVal objSurface As Surface, ByVal strOtherSurface As String) As Boolean
        Return Not objSurface.Name = strOtherSurface
    End Operator

    Private Shared Overloads Function AreEqual(ByVal objSurface As Surface, ByVal objOtherSurface As Surface) As Boolean
        If objSurface Is Nothing Or objOtherSurface Is Nothing Then Return False
        Return (objSurface.Name = objOtherSurface.Name)
    End Function
End Class

''' <summary>
''' The four surfaces the database knows, each tied to a predefined image.
''' </summary>
Public Class Surfaces
    Implements IEnumerable(Of Surface)

    Private pobjList As List(Of Surface)

    ''' <summary>
    ''' Reads images from AirstripsDatabase.Instance, so the database instance must be available
    ''' when this list is built.
    ''' </summary>
    Friend Sub New()
        pobjList = New List(Of Surface)
        pobjList.Add(New Surface("Bitumen", AirstripsDatabase.Instance.PredefinedImages.AirstripBitumen))
        pobjList.Add(New Surface("Roadbase", AirstripsDatabase.Instance.PredefinedImages.AirstripRoadbase))
        pobjList.Add(New Surface("Grass", AirstripsDatabase.Instance.PredefinedImages.AirstripGrass))
        pobjList.Add(New Surface("Natural Earth", AirstripsDatabase.Instance.PredefinedImages.AirstripNaturalEarth))
    End Sub

    ''' <summary>
    ''' Linear search by name. It throws ArgumentException when the name is absent, so call Exists
    ''' first when the name comes from outside data.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal strName As String) As Surface
        Get
            For Each objSurface As Surface In pobjList
                If objSurface = strName Then Return objSurface
            Next

            Throw New ArgumentException("'" + strName + "' does not exist.")
        End Get
    End Property

    Public Function Exists(ByVal strName As String) As Boolean
        For Each objSurface As Surface In pobjList
            If objSurface = strName Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Enumeration returns the surfaces in the order the constructor adds them.
    ''' </summary>
    Private Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pobjList.GetEnumerator()
    End Function

    Private Function GetEnumeratorTyped() As System.Collections.Generic.IEnumerator(Of Surface) Implements System.Collections.Generic.IEnumerable(Of Surface).GetEnumerator
        Return pobjList.GetEnumerator()
    End Function
End Class
