' Fills an in-memory DataSet with one row per airstrip and binds it to an rptAirstrip report,
' which the base ReportViewer then shows. When no airstrip was passed to the constructor, every
' airstrip in the shared database is reported; otherwise only that one. Each row holds a bitmap
' drawn through a single ImageEditor workspace and stored as BMP bytes, plus text and number
' fields and two fixed groups of runway columns. Load is called from the base class's Show before
' the viewer form opens.
Imports System.IO
Imports AirstripsDB

Public Class AirstripReportViewer
  Inherits ReportViewer

  ''' <summary>
  ''' Airstrip to report on; Nothing means every airstrip in the database.
  ''' </summary>
  Private pobjAirstrip As Airstrip

  Public Sub New()
    MyBase.New(New rptAirstrip)
  End Sub

  ''' <summary>
  ''' Chains to the parameterless constructor so the report object exists first, then limits the
  ''' report to this one airstrip.
  ''' </summary>
  Public Sub New(objAirstrip As Airstrip)
    Me.New()
    pobjAirstrip = objAirstrip
  End Sub

  Protected Overrides Sub Load()

    Dim dsReportData As DataSet
    Dim objData As DataTable
    Dim drNewRecord As DataRow

    Dim bBitmapIsCropped As Boolean

    Dim objAirstrips As IEnumerable(Of Airstrip)

    Dim objWorkspace As ImageEditor.Workspace
    Dim iRunwayIndex As Integer

    Dim objAirstrip As Airstrip

    Dim objBitmapResult As ImageEditor.Workspace.CreateReportBitmapResult

    dsReportData = New DataSet

    ' One workspace is reused to draw every airstrip's bitmap.
    objWorkspace = New ImageEditor.Workspace

    ' A single airstrip is wrapped in a list so the loop below treats both cases the same way.
    If pobjAirstrip Is Nothing Then
      objAirstrips = AirstripDatabaseWrapper.AirstripsDB.Airstrips
    Else
      Dim objList As New List(Of Airstrip)
      objList.Add(pobjAirstrip)
      objAirstrips = objList
    End If

    objData = dsReportData.Tables.Add("Airstrips")

    ' The row assignments below look columns up by these exact names, and an unknown name throws
    ' when the row is filled.
    With objData.Columns

      .Add("Name", GetType(String))
      .Add("Image", GetType(Byte()))
      .Add("Abbreviation", GetType(String))

      .Add("Elevation", GetType(String))
      .Add("Latitude", GetType(String))
      .Add("Longitude", GetType(String))

      .Add("State", GetType(String))
      .Add("Category", GetType(String))

      .Add("ContactName", GetType(String))
      .Add("ContactPhone1", GetType(String))
      .Add("ContactPhone2", GetType(String))

      .Add("Windsock", GetType(String))
      .Add("Markers", GetType(String))
      .Add("Lighting", GetType(String))
      .Add("Fuel", GetType(String))

      .Add("ReferenceTrack", GetType(String))
      .Add("ReferenceDistance", GetType(Integer))
      .Add("ReferenceLowestSafeAltitude", GetType(Integer))

      .Add("SpecialProcedures", GetType(String))

      .Add("LastInspected", GetType(String))

      ' Only runway indices 0 and 1 get columns, giving names such as Runway0Length and
      ' Runway1Length.
      For iRunwayIndex = 0 To 1
        .Add("Runway" & iRunwayIndex & "Direction", GetType(String))
        .Add("Runway" & iRunwayIndex & "Length", GetType(Integer))
        .Add("Runway" & iRunwayIndex & "Width", GetType(Integer))
        .Add("Runway" & iRunwayIndex & "StripWidth", GetType(Integer))
        .Add("Runway" & iRunwayIndex & "Surface", GetType(String))
      Next

    End With

    For Each objAirstrip In objAirstrips

      ' CreateBitmap reports whether the image was cropped. The flag starts False and is ORed
      ' across the loop, so one cropped airstrip is enough to raise the single warning after
      ' binding.
      objBitmapResult = objAirstrip.CreateBitmap(objWorkspace)

      bBitmapIsCropped = bBitmapIsCropped Or _
       objBitmapResult.BitmapIsCropped

      drNewRecord = objData.NewRow

      drNewRecord("Name") = objAirstrip.Name
      drNewRecord("Image") = ConvertImageToByteArray( _
       objBitmapResult.Bitmap)

      drNewRecord("Abbreviation") = objAirstrip.Abbreviation

      ' Elevation becomes text with a trailing apostrophe, e.g. 1200 is stored as "1200'".
      drNewRecord("Elevation") = objAirstrip.Elevation & "'"
      drNewRecord("Latitude") = objAirstrip.Location.Latitude.ToString
      drNewRecord("Longitude") = objAirstrip.Location.Longitude.ToString

      drNewRecord("State") = objAirstrip.StateOrTerritory
      drNewRecord("Category") = objAirstrip.Category

      drNewRecord("ContactName") = objAirstrip.PrimaryContact.Name
      drNewRecord("ContactPhone1") = objAirstrip.PrimaryContact.PhoneNumber
      drNewRecord("ContactPhone2") = objAirstrip.PrimaryContact.MobilePhoneNumber

      drNewRecord("Windsock") = objAirstrip.WindsockDescription
      drNewRecord("Markers") = objAirstrip.MarkersDescription
      drNewRecord("Lighting") = objAirstrip.LightingDescription
      drNewRecord("Fuel") = objAirstrip.FuelDescription

      drNewRecord("SpecialProcedures") = objAirstrip.SpecialProcedures

      drNewRecord("LastInspected") = objAirstrip.LastInspectionDescription

      drNewRecord("ReferenceTrack") = objAirstrip.Reference.Track
      drNewRecord("ReferenceDistance") = objAirstrip.Reference.Distance
      drNewRecord("ReferenceLowestSafeAltitude") = objAirstrip.Reference.LowestSafeAltitude

      ' Reads Runways(0) and Runways(1) for every airstrip, so each one must expose at least two
      ' runway entries.
      For iRunwayIndex = 0 To 1
        drNewRecord("Runway" & iRunwayIndex & "Direction") = objAirstrip.Runways(iRunwayIndex).Direction.ToString
        drNewRecord("Runway" & iRunwayIndex & "Length") = objAirstrip.Runways(iRunwayIndex).Length
        drNewRecord("Runway" & iRunwayIndex & "Width") = objAirstrip.Runways(iRunwayIndex).Width
        drNewRecord("Runway" & iRunwayIndex & "Surface") = objAirstrip.Runways(iRunwayIndex).Surface
        drNewRecord("Runway" & iRunwayIndex & "StripWidth") = objAirstrip.Runways(iRunwayIndex).StripWidth
      Next

      ' NewRow only creates a detached row with the table's schema; the row joins the table here.
      objData.Rows.Add(drNewRecord)

    Next

    ' Set the report title.
    Report.SummaryInfo.ReportTitle = "Airstrip"

    ' The data source is bound only after every row has been added.
    Report.SetDataSource(dsReportData)

    ' Shown once, however many airstrips were cropped.
    If bBitmapIsCropped Then
      MessageBox.Show("Airtrsip was cropped because it exceeds the maximum " & _
       "allowed size. Please move the airstrip elements so that it requires " & _
       "less area, and try again.",
       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If

  End Sub

  ''' <summary>
  ''' Stores the bitmap as BMP bytes to fit the Byte() Image column. ToArray copies the whole stream
  ''' buffer regardless of the stream's position.
  ''' </summary>
  Private Function ConvertImageToByteArray(objImage As Image) As Byte()
    Dim objMemoryStream As MemoryStream

    objMemoryStream = New MemoryStream
    objImage.Save(objMemoryStream, Drawing.Imaging.ImageFormat.Bmp)

    Return objMemoryStream.ToArray
  End Function

End Class
