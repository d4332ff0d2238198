' Single shared gateway to the airstrips Access database. It opens the connection, builds each
' collection and helper object over it, and brings the schema up to the current version. Callers
' reach it through Instance and must call Connect before using any collection property, because
' every field stays Nothing until then. Options is built first, since the licence and the schema
' update read from it, and DatabaseUpdate runs last. Disconnect only calls Remove on the login
' list.
Imports DatabaseObjects
Imports DatabaseObjects.SQL

Public Class AirstripsDatabase
    Inherits DatabaseBase

    ''' <summary>
    ''' Created when the class is first used. Together with the private constructor, this gives one
    ''' instance per process, which stays unconnected until Connect runs.
    ''' </summary>
    Private Shared psobjInstance As New AirstripsDatabase

    Private pobjAirstrips As Airstrips
    Private pobjOptions As Options
    Private pobjContacts As Contacts

    Private pobjPredefinedImages As PredefinedImages
    Private pobjSurfaces As Surfaces
    Private pobjCategories As Categories
    Private pobjLicencing As Licencing
    Private pobjLogins As UserLogins
    Private pobjStates As States

    ''' <summary>
    ''' Private, so Instance is the only way to obtain the object.
    ''' </summary>
    Private Sub New()

    End Sub

    Public ReadOnly Property Licencing() As Licencing
        Get
            Return pobjLicencing
        End Get
    End Property

    ''' <summary>
    ''' Opens the database named Airstrips in strFolder, then builds the objects in dependency
    ''' order; the company name and serial are only passed on as the licence's defaults.
    ''' </summary>
    Public Sub Connect(ByVal strFolder As String, ByVal strCompanyName As String, _
                       ByVal strCompanySerialNumber As String)
        ConnectAccess(strFolder, "Airstrips")
        ' Options takes this object rather than the raw Database and must exist before Licencing
        ' and DatabaseUpdate, which both read it.
        pobjOptions = New Options(Me)
        pobjContacts = New Contacts(Database)
        pobjAirstrips = New Airstrips(Database)

        ' These four are built with no database argument here.
        pobjPredefinedImages = New PredefinedImages()
        pobjSurfaces = New Surfaces()
        pobjCategories = New Categories()
        pobjLicencing = New Licencing(pobjOptions, strCompanyName, strCompanySerialNumber)
        pobjLogins = New UserLogins(Me)
        pobjStates = New States()
        ' Runs after every object above exists, so the stored version can be read from Options.
        DatabaseUpdate()
    End Sub

    Public ReadOnly Property States() As States
        Get
            Return pobjStates
        End Get
    End Property

    ''' <summary>
    ''' Only calls Remove on the login list; nothing else is torn down here.
    ''' </summary>
    Public Sub Disconnect()
        UserLogins.Remove()
    End Sub

    Public ReadOnly Property UserLogins() As UserLogins
        Get
            Return pobjLogins
        End Get
    End Property

    Public ReadOnly Property Categories() As Categories
        Get
            Return pobjCategories
        End Get
    End Property

    Public ReadOnly Property Surfaces() As Surfaces
        Get
            Return pobjSurfaces
        End Get
    End Property

    Public ReadOnly Property Airstrips() As Airstrips
        Get
            Return pobjAirstrips
        End Get
    End Property

    Public ReadOnly Property PredefinedImages() As PredefinedImages
        Get
            Return pobjPredefinedImages
        End Get
    End Property

    ''' <summary>
    ''' Each call returns a new Strip3Import for the given path.
    ''' </summary>
    Public Function Importer(ByVal strPath As String) As IImporter
        Return New Strip3Import(strPath)
    End Function

    Friend ReadOnly Property Contacts() As Contacts
        Get
            Return pobjContacts
        End Get
    End Property

    ''' <summary>
    ''' Returns the same shared object on every call, whether or not Connect has run.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As AirstripsDatabase
        Get
            Return psobjInstance
        End Get
    End Property

    ''' <summary>
    ''' Upgrades the schema step by step from the stored version. Each block runs when the stored
    ''' number is at or below the version it brings in, so a new database runs every block in order
    ''' and a current one runs none. Example: stored version 1 skips table creation, adds the two
    ''' satellite columns, then stores 2; stored version 2 changes nothing.
    ''' </summary>
    Private Sub DatabaseUpdate()
        Dim intVersion As Integer = pobjOptions.DatabaseVersion
        Dim objCreateTable As SQLCreateTable
        Dim objAlterTable As SQLAlterTable

        ' The stored version is written only after every statement has run. If a statement throws,
        ' the version stays unchanged and the connection is still finished.
        Database.Connection.Start()
        Try
            ' Version 0 also covers an unreadable stored value, because DatabaseVersion returns 0
            ' when parsing fails; all five base tables are created here.
            If intVersion <= 0 Then
                objCreateTable = New SQLCreateTable
                With objCreateTable
                    .Name = "Airstrip"
                    With .Fields
                        ' Auto-incrementing ID marked unique; the visual object table below uses a
                        ' primary key instead.
                        With .Add("AirstripID", DataType.Integer)
                            .AutoIncrements = True
                            .KeyType = KeyType.Unique
                        End With
                        ' Name is unique as well, so two airstrips cannot share a name; each text
                        ' column's width comes from the matching Options constant.
                        .Add("Name", DataType.VariableCharacter, Options.AirstripNameMaxLength).KeyType = KeyType.Unique
                        .Add("Category", DataType.VariableCharacter, Options.AirstripCategoryMaxLength)
                        .Add("Abbreviation", DataType.VariableCharacter, Options.AirstripAbbreviationMaxLength)
                        .Add("WorldAeronauticalChartName", DataType.VariableCharacter, Options.AirstripWorldAeronauticalChartNameMaxLength)
                        .Add("WorldAeronauticalChartNumber", DataType.VariableCharacter, Options.AirstripWorldAeronauticalChartNumberMaxLength)
                        .Add("StateOrTerritory", DataType.VariableCharacter, Options.AirstripStateOrTerritoryMaxLength)
                        .Add("Longitude", DataType.VariableCharacter, Coordinate.MaxLength)
                        .Add("Latitude", DataType.VariableCharacter, Coordinate.MaxLength)
                        ' ContactID holds a Contact row's ID as a plain integer; no link between
                        ' the tables is declared.
                        .Add("ContactID", DataType.Integer)
                        .Add("OwnerID", DataType.Integer)
                        .Add("ReferenceTrack", DataType.VariableCharacter, Options.AirstripReferenceTrackMaxLength)
                        .Add("ReferenceDistance", DataType.Integer)
                        .Add("ReferenceLowestSafeAltitude", DataType.Integer)
                        .Add("LastInspectionDate", DataType.DateTime)
                        .Add("LastInspectionBy", DataType.VariableCharacter, Options.AirstripLastInspectionByMaxLength)
                        .Add("Elevation", DataType.Integer)
                        .Add("Windsock", DataType.Boolean)
                        .Add("WindsockComments", DataType.VariableCharacter, Options.AirstripWindsockMaxLength)
                        .Add("Markers", DataType.Boolean)
                        .Add("MarkersComments", DataType.VariableCharacter, Options.AirstripMarkersMaxLength)
                        .Add("Lighting", DataType.Boolean)
                        .Add("LightingComments", DataType.VariableCharacter, Options.AirstripLightingMaxLength)
                        .Add("Fuel", DataType.Boolean)
                        .Add("FuelComments", DataType.VariableCharacter, Options.AirstripFuelMaxLength)
                        .Add("SpecialProcedures", DataType.Text)
                        .Add("Comments", DataType.Text)
                        Dim intCounter As Integer
                        ' One runway ID column per allowed runway. With AirstripRunwaysMax = 2
                        ' this adds AirstripRunwayID0 and AirstripRunwayID1. The loop runs only
                        ' when the table is created, so raising the constant later does not alter
                        ' an existing table.
                        For intCounter = 0 To Options.AirstripRunwaysMax - 1
                            .Add("AirstripRunwayID" & intCounter, DataType.Integer)
                        Next
                    End With
                End With
                Database.Connection.ExecuteNonQuery(objCreateTable)

                objCreateTable = New SQLCreateTable
                With objCreateTable
                    .Name = "AirstripVisualObject"
                    With .Fields
                        With .Add("AirstripVisualObjectID", DataType.Integer)
                            .AutoIncrements = True
                            .KeyType = KeyType.Primary
                        End With
                        ' Ties each drawn object to its airstrip; the other columns store its
                        ' position, scale, rotation, colours, line, text and predefined type.
                        .Add("AirstripID", DataType.Integer)
                        .Add("ZOrder", DataType.Integer)
                        .Add("Type", DataType.SmallInteger)

                        .Add("LocationX", DataType.Integer)
                        .Add("LocationY", DataType.Integer)
                        .Add("ScaleX", DataType.Real)
                        .Add("ScaleY", DataType.Real)
                        .Add("RotationDegrees", DataType.Real)
                        .Add("FillColor", DataType.Integer)
                        .Add("LineColor", DataType.Integer)
                        .Add("LineWidth", DataType.Real)
                        .Add("LineStyle", DataType.SmallInteger)
                        .Add("Text", DataType.Text)
                        ' The font is kept as one binary column rather than as separate name and
                        ' size columns.
                        .Add("Font", DataType.Binary)
                        .Add("PredefinedType", DataType.SmallInteger)
                    End With
                End With
                Database.Connection.ExecuteNonQuery(objCreateTable)

                objCreateTable = New SQLCreateTable
                With objCreateTable
                    ' Point rows have no key column of their own; an index named Primary is
                    ' created next on AirstripVisualObjectID alone.
                    .Name = "AirstripVisualObjectPoint"
                    With .Fields
                        .Add("AirstripVisualObjectID", DataType.Integer)
                        .Add("Index", DataType.Integer)
                        .Add("X", DataType.Integer)
                        .Add("Y", DataType.Integer)
                    End With
                End With
                Database.Connection.ExecuteNonQuery(objCreateTable)
                Dim objCreateIndex As New SQLCreateIndex
                objCreateIndex.TableName = "AirstripVisualObjectPoint"
                objCreateIndex.Name = "Primary"
                objCreateIndex.Fields.Add("AirstripVisualObjectID")
                Database.Connection.ExecuteNonQuery(objCreateIndex)

                objCreateTable = New SQLCreateTable
                With objCreateTable
                    .Name = "AirstripRunway"
                    With .Fields
                        With .Add("AirstripRunwayID", DataType.Integer)
                            .AutoIncrements = True
                            .KeyType = KeyType.Unique
                        End With
                        .Add("Direction", DataType.SmallInteger)
                        .Add("Length", DataType.SmallInteger)
                        .Add("Width", DataType.SmallInteger)
                        .Add("StripWidth", DataType.SmallInteger)
                        .Add("Slope", DataType.VariableCharacter, Options.AirstripRunwaySlopeMaxLength)
                        .Add("Surface", DataType.VariableCharacter, Options.AirstripRunwaySurfaceMaxLength)
                        .Add("VisualObjectID", DataType.Integer)
                    End With
                End With
                Database.Connection.ExecuteNonQuery(objCreateTable)


                objCreateTable = New SQLCreateTable
                With objCreateTable
                    .Name = "Contact"
                    With .Fields
                        With .Add("ContactID", DataType.Integer)
                            .AutoIncrements = True
                            .KeyType = KeyType.Unique
                        End With
                        .Add("Name", DataType.VariableCharacter, Options.ContactNameMaxLength)
                        .Add("PhoneNumber", DataType.VariableCharacter, Options.ContactPhoneNumberMaxLength)
                        .Add("FaxNumber", DataType.VariableCharacter, Options.ContactFaxNumberMaxLength)
                        .Add("MobilePhoneNumber", DataType.VariableCharacter, Options.ContactMobilePhoneNumberMaxLength)
                    End With
                End With
                Database.Connection.ExecuteNonQuery(objCreateTable)

            End If
            ' Runs for version 1 and also for a new database, straight after the tables above
            ' exist. It adds the satellite image and its date to Airstrip.
            If intVersion <= 1 Then
                objAlterTable = New SQLAlterTable
                With objAlterTable
                    .Name = "Airstrip"
                    With .Fields
                        .Add("SatelliteImage", DataType.Image)
                        .Add("SatelliteImageDate", DataType.DateTime)
                    End With
                End With
                Database.Connection.ExecuteNonQuery(objAlterTable)
            End If

            ' Only raises the stored number, so a value already above 2 is left as it is.
            If intVersion < 2 Then
                pobjOptions.DatabaseVersion = 2
            End If
        Finally
            Database.Connection.Finished()
        End Try
    End Sub


End Class
