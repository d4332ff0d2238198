Imports System.IO
Imports AirstripsDB

''' <summary>
''' Writes a small fixed-width Strip3 text file, imports it and checks the log, the progress
''' percentages and the fields of each airstrip saved.
''' </summary>
Public Class ImportTests
    Inherits TestDatabase

    ''' <summary>
    ''' Field widths of a Strip3 record, in file order (509 in all).
    ''' </summary>
    Private Shared ReadOnly pintWidths() As Integer = {4, 19, 19, 10, 8, 8, 9, 5, 4, 3, 3, 19, 5, 4, 3, 3, 19, 19, 19, 19, 19, 19, 19, _
                                                       20, 14, 10, 20, 14, 10, 20, 14, 10, 59, 59}

    ''' <summary>
    ''' A record from the name onwards: name, area, category, inspection date, latitude,
    ''' longitude, runway 1 (direction, length, width, strip width, slope), runway 2, surface,
    ''' elevation, windsock, markers, lighting, fuel, reference 1 (track, distance, LSALT),
    ''' references 2 and 3, owner, comments. Missing values are blank.
    ''' </summary>
    Private Shared Function Record(ByVal ParamArray strValues() As String) As String
        ' The first field (width 4) is always "0001". The loop fills the other 33 fields in order
        ' and pads each one to its width; missing values become spaces. For example, Record("X")
        ' gives "0001", then "X" padded to 19, then 32 blank fields. PadRight never truncates, so
        ' a value longer than its width would push every later field out of place.
        Dim strRecord As String = "0001"
        For intField As Integer = 1 To pintWidths.Length - 1
            Dim strValue As String = String.Empty
            If intField <= strValues.Length Then strValue = strValues(intField - 1)
            strRecord &= strValue.PadRight(pintWidths(intField))
        Next
        Return strRecord
    End Function

    <Fact>
    Public Sub Strip3FileIsImported()
        ' Saved before the import so that the record with the same name is reported as a warning
        ' and skipped; its abbreviation stays EXST afterwards.
        AirstripSave("Existing Strip", "EXST")
        Dim strPath As String = Path.Combine(Folder, "strip3.txt")
        ' The header line gives no log entry and no percentage: four records give four entries and
        ' the steps 25, 50, 75 and 100.
        File.WriteAllLines(strPath, New String() { _
            "NAME               AREA               CATEGORY  ...header line...", _
            Record("Alpha Strip", "ALPHAVILLE", "Private", "12/05/08", "S33 52.5", "E151 12.5", _
                   "09/27", "1200", "30", "90", "1% UP TO EAST", "18/36", "800", "18", "60", "LEVEL", "Grass", _
                   "1200 ft", "YES orange", "No", "yes, solar", "NO", "270 M", "12 NM", "3000 FT", _
                   "", "", "", "", "", "", "J Smith", "Gate at south end"), _
            Record("Existing Strip", "ELSEWHERE", "Public"), _
            Record("Broken Strip", "NOWHERE", "Public", "", "X33 52.5", "E151 12.5"), _
            Record("Bravo Strip", "BRAVO", "Public", "", "N12 00.0", "W120 30.0", "36", "500")})

        ' Both handlers are added before Start, and the assertions follow directly after it, so
        ' the events must be raised before Start returns.
        Dim objImporter As IImporter = Db.Importer(strPath)
        Dim objLog As New List(Of KeyValuePair(Of String, IImporter.ProgressType))
        Dim objPercentages As New List(Of Integer)
        AddHandler objImporter.Progress, Sub(strText As String, eType As IImporter.ProgressType) objLog.Add(New KeyValuePair(Of String, IImporter.ProgressType)(strText, eType))
        AddHandler objImporter.PercentageCompleted, Sub(intPercentage As Integer) objPercentages.Add(intPercentage)
        objImporter.Start()

        Assert.Equal(4, objLog.Count)
        Assert.Equal(IImporter.ProgressType.Information, objLog(0).Value)
        Assert.Equal(IImporter.ProgressType.Warning, objLog(1).Value)
        Assert.Contains("Existing Strip", objLog(1).Key)
        Assert.Equal(IImporter.ProgressType.Error, objLog(2).Value)
        Assert.Contains("Broken Strip", objLog(2).Key)
        Assert.Equal(IImporter.ProgressType.Information, objLog(3).Value)
        Assert.Equal(New Integer() {25, 50, 75, 100}, objPercentages.ToArray)

        ' Reconnects so the checks read what the import wrote to the database.
        Connect()
        Assert.Equal("EXST", Db.Airstrips("Existing Strip").Abbreviation)
        Assert.False(Db.Airstrips.Exists("Broken Strip"))
        ' A northern latitude is read as well, and the Bravo record gives only one runway
        ' direction, "36".
        Assert.Equal("N12 00.0", Db.Airstrips("Bravo Strip").Location.Latitude.ToString)

        Dim objAirstrip As Airstrip = Db.Airstrips("Alpha Strip")
        Dim dtInspection As Date
        ' TryParse uses the current culture, so the expected date follows whatever day and month
        ' order that culture gives "12/05/08".
        Date.TryParse("12/05/08", dtInspection)
        ' The record has no abbreviation field. "ALPH" is the first four letters, in upper case,
        ' of both the name and the area.
        Assert.Equal("ALPH", objAirstrip.Abbreviation)
        Assert.Equal("Private", objAirstrip.Category)
        Assert.Equal(dtInspection, objAirstrip.LastInspectionDate)
        Assert.Equal("S33 52.5", objAirstrip.Location.Latitude.ToString)
        Assert.Equal("E151 12.5", objAirstrip.Location.Longitude.ToString)
        Assert.True(objAirstrip.Location.Latitude <> Coordinate.Null)
        With objAirstrip.Runways(0)
            ' "09/27" gives Direction1 9, and "18/36" below gives 18.
            Assert.Equal(9, .Direction.Direction1)
            Assert.Equal(New Short() {1200, 30, 90}, New Short() {.Length, .Width, .StripWidth})
            Assert.Equal("1% UP TO EAST", .Slope)
            ' The record has a single surface field, and it is applied to both runways.
            Assert.Equal("Grass", .Surface)
        End With
        With objAirstrip.Runways(1)
            Assert.Equal(18, .Direction.Direction1)
            Assert.Equal(New Short() {800, 18, 60}, New Short() {.Length, .Width, .StripWidth})
            Assert.Equal("LEVEL", .Slope)
            Assert.Equal("Grass", .Surface)
        End With
        ' The unit text is dropped: "1200 ft" gives 1200. The yes/no fields are read regardless of
        ' case and of text after the word: "YES orange" and "yes, solar" give True, while "No" and
        ' "NO" give False. The windsock text is also kept in full.
        Assert.Equal(1200, objAirstrip.Elevation)
        Assert.True(objAirstrip.Windsock)
        Assert.Equal("YES orange", objAirstrip.WindsockComments)
        Assert.False(objAirstrip.Markers)
        Assert.True(objAirstrip.Lighting)
        Assert.False(objAirstrip.Fuel)
        Assert.Equal("270 M", objAirstrip.Reference.Track)
        ' "12 NM" gives 12 and "3000 FT" gives 3000, while the track "270 M" is kept as text.
        Assert.Equal(12, objAirstrip.Reference.Distance)
        Assert.Equal(3000, objAirstrip.Reference.LowestSafeAltitude)
        ' The owner is prefixed with "Owner: " and separated from the comments by a blank line.
        Assert.Equal("Owner: J Smith" & vbCrLf & vbCrLf & "Gate at south end", objAirstrip.Comments)
    End Sub
End Class
