' Models an airstrip record, its two runways and its reference data, and persists them through the
' DatabaseObjects attribute mapping, where FieldMapping attributes tie fields and properties to
' columns of the Airstrip and AirstripRunway tables. An Airstrip holds references to owner and
' contact Contact rows, a lazily built AirstripRunways holding exactly two runway slots, and a
' lazily built set of visual objects. Runway slots are linked to the airstrip through two ID
' columns that LoadFields and SaveFields handle by hand. Airstrip.Save writes contacts, runways,
' the airstrip row, visual objects and runway image links in that order inside one transaction
' scope. Airstrips is the keyed collection used to search, create and delete airstrips.
Option Strict On
Option Explicit On
Imports System.Drawing
Imports DatabaseObjects
Imports DatabaseObjects.SQL
Imports System.IO

Public Class Airstrip
    Inherits DatabaseObjects.DatabaseObjectUsingAttributes

    Private pstrName As String
    Private pstrAbbreviation As String = String.Empty
    Private pstrWorldAeronauticalChartName As String = String.Empty
    Private pstrWorldAeronauticalChartNumber As String = String.Empty
    Private pstrCategory As String = String.Empty
    Private pstrStateOrTerritory As String = String.Empty
    Private pdtLastInspectionDate As Date
    Private pstrLastInspectionBy As String = String.Empty
    Private pintElevation As Integer
    Private pbWindsock As Boolean
    Private pstrWindsockComments As String = String.Empty
    Private pbMarkers As Boolean
    Private pstrMarkersComments As String = String.Empty
    Private pbLighting As Boolean
    Private pstrLightingComments As String = String.Empty
    Private pbFuel As Boolean
    Private pstrFuelComments As String = String.Empty
    Private pstrSpecialProcedures As String = String.Empty
    Private pstrComments As String = String.Empty

    Private pobjSatelliteImage As Image
    ''' <summary>
    ''' Encoded JPEG bytes as stored in the SatelliteImage column; Nothing means no image, and
    ''' SatelliteImageIsSet tests only this field.
    ''' </summary>
    <FieldMapping("SatelliteImage")> Private pbytSatelliteImage() As Byte = Nothing
    ''' <summary>
    ''' Reset to the Date default (midnight of 1/1/0001) whenever the image is cleared, and set to
    ''' today's date when a new image is assigned.
    ''' </summary>
    <FieldMapping("SatelliteImageDate")> Private pdtSatelliteImageSetDate As Date = #12:00:00 AM#

    Private pobjGPSPosition As GPSPosition = GPSPosition.Null

    ''' <summary>
    ''' The OwnerID column holds the referenced Contact's key; the Owner property resolves it
    ''' through the shared Contacts collection.
    ''' </summary>
    <FieldMapping("OwnerID")> Private pobjOwner As New DatabaseObjects.Generic.ObjectReference(Of Contact)(AirstripsDatabase.Instance.Contacts)
    <FieldMapping("ContactID")> Private pobjContact As New DatabaseObjects.Generic.ObjectReference(Of Contact)(AirstripsDatabase.Instance.Contacts)

    ''' <summary>
    ''' Two slots, indexes 0 and 1, stored in columns AirstripRunwayID0 and AirstripRunwayID1; a 0
    ''' entry means that slot has no saved runway yet.
    ''' </summary>
    Private pintAirstripRunwayIDs(1) As Integer
    Private pobjRunways As AirstripRunways
    ''' <summary>
    ''' AirstripReference carries its own FieldMapping attributes (ReferenceTrack and others), and
    ''' the hook lets those columns be read and written as part of this airstrip's row.
    ''' </summary>
    <FieldMappingObjectHook()> Private pobjReference As New AirstripReference
    Private pobjVisualObjects As AirstripVisualObjects

    ''' <summary>
    ''' Friend, so within the shown code instances come from Airstrips.ItemInstance_, which passes
    ''' the collection as the parent.
    ''' </summary>
    Friend Sub New(ByVal objParent As DatabaseObjects.DatabaseObjects)
        MyBase.New(objParent)
    End Sub

    <FieldMapping("Name")> Public Property Name() As String
        Get
            Return pstrName
        End Get
        Set(ByVal strValue As String)
            pstrName = strValue
        End Set
    End Property

    Friend ReadOnly Property ID() As Integer
        Get
            Return CInt(MyBase.DistinctValue)
        End Get
    End Property

    ''' <summary>
    ''' Runs its own query on every read: any row with the same abbreviation but a different
    ''' AirstripID makes the result False, while a row carrying this object's own ID is skipped. An
    ''' empty abbreviation is compared like any other value, so it clashes with other airstrips
    ''' whose abbreviation is also empty.
    ''' </summary>
    Public ReadOnly Property AbbreviationIsUnique() As Boolean
        Get
            Dim bResult As Boolean = True
            Dim objSQLSelect As New SQLSelect

            objSQLSelect.Fields.Add("AirstripID")
            objSQLSelect.Tables.Add("Airstrip")
            objSQLSelect.Where.Add("Abbreviation", ComparisonOperator.EqualTo, pstrAbbreviation)

            ' Start and Finished bracket the query so the reader runs on an open connection; the
            ' reader is closed before Finished is called.
            ParentDatabase.Connection.Start()

            Dim objIDataReader As System.Data.IDataReader = ParentDatabase.Connection.Execute(objSQLSelect)

            While objIDataReader.Read
                If Not objIDataReader.Item(0).Equals(Me.DistinctValue) Then
                    bResult = False
                    Exit While
                End If
            End While

            objIDataReader.Close()

            ParentDatabase.Connection.Finished()

            Return bResult
        End Get
    End Property

    ''' <summary>
    ''' Built on first access and then cached, so every caller shares one collection per airstrip
    ''' instance.
    ''' </summary>
    Public ReadOnly Property VisualObjects() As AirstripVisualObjects
        Get
            If pobjVisualObjects Is Nothing Then

                pobjVisualObjects = New AirstripVisualObjects(Me)

            End If

            Return pobjVisualObjects
        End Get
    End Property

    ''' <summary>
    ''' Built on first access from the runway IDs as they stand at that moment; a later change to
    ''' pintAirstripRunwayIDs does not rebuild the cached collection.
    ''' </summary>
    Public ReadOnly Property Runways() As AirstripRunways
        Get
            If pobjRunways Is Nothing Then
                pobjRunways = New AirstripRunways(pintAirstripRunwayIDs, Me)
            End If

            Return pobjRunways
        End Get
    End Property

    Public ReadOnly Property Reference() As AirstripReference
        Get
            Return pobjReference
        End Get
    End Property

    Public ReadOnly Property LastInspectionDateIsSet() As Boolean
        Get
            ' Comparing a Date with Nothing tests against the Date default of 1/1/0001 00:00:00,
            ' so an unset or default-loaded date reads as not set.
            Return Not pdtLastInspectionDate = Nothing
        End Get
    End Property

    ''' <summary>
    ''' Joins the date and inspector into one line. With a date and LastInspectionBy "Ops" the
    ''' result is the short date, a space, then "By Ops"; with only the date it ends in a trailing
    ''' space; with neither it is an empty string.
    ''' </summary>
    Public ReadOnly Property LastInspectionDescription() As String
        Get
            Dim strLastInspectionDescription As String = String.Empty

            If Me.LastInspectionDateIsSet Then
                strLastInspectionDescription = Me.LastInspectionDate.ToShortDateString & " "
            End If

            If Not Me.LastInspectionBy = String.Empty Then
                strLastInspectionDescription = strLastInspectionDescription & "By " & Me.LastInspectionBy
            End If

            Return strLastInspectionDescription
        End Get
    End Property


    <FieldMapping("LastInspectionDate")> Public Property LastInspectionDate() As Date
        Get
            Return pdtLastInspectionDate
        End Get
        Set(ByVal dtmValue As Date)
            pdtLastInspectionDate = dtmValue
        End Set
    End Property

    <FieldMapping("Elevation")> Public Property Elevation() As Integer
        Get
            Return pintElevation
        End Get
        Set(ByVal intValue As Integer)
            pintElevation = intValue
        End Set
    End Property

    <FieldMapping("Category")> Public Property Category() As String
        Get
            Return pstrCategory
        End Get
        Set(ByVal strValue As String)
            pstrCategory = strValue
        End Set
    End Property

    <FieldMapping("Abbreviation")> Public Property Abbreviation() As String
        Get
            Return pstrAbbreviation
        End Get
        Set(ByVal strValue As String)
            pstrAbbreviation = strValue
        End Set
    End Property

    <FieldMapping("WorldAeronauticalChartName")> Public Property WorldAeronauticalChartName() As String
        Get
            Return pstrWorldAeronauticalChartName
        End Get
        Set(ByVal strValue As String)
            pstrWorldAeronauticalChartName = strValue
        End Set
    End Property

    <FieldMapping("WorldAeronauticalChartNumber")> Public Property WorldAeronauticalChartNumber() As String
        Get
            Return pstrWorldAeronauticalChartNumber
        End Get
        Set(ByVal strValue As String)
            pstrWorldAeronauticalChartNumber = strValue
        End Set
    End Property

    <FieldMapping("StateOrTerritory")> Public Property StateOrTerritory() As String
        Get
            Return pstrStateOrTerritory
        End Get
        Set(ByVal strValue As String)
            pstrStateOrTerritory = strValue
        End Set
    End Property

    <FieldMapping("LastInspectionBy")> Public Property LastInspectionBy() As String
        Get
            Return pstrLastInspectionBy
        End Get
        Set(ByVal strValue As String)
            pstrLastInspectionBy = strValue
        End Set
    End Property


    <FieldMapping("Windsock")> Public Property Windsock() As Boolean
        Get
            Return pbWindsock
        End Get
        Set(ByVal bValue As Boolean)
            pbWindsock = bValue
        End Set
    End Property

    <FieldMapping("WindsockComments")> Public Property WindsockComments() As String
        Get
            Return pstrWindsockComments
        End Get
        Set(ByVal strValue As String)
            pstrWindsockComments = strValue
        End Set
    End Property

    Public ReadOnly Property WindsockDescription() As String
        Get
            Return FlagAndCommentsConcatenate(Me.Windsock, Me.WindsockComments)
        End Get
    End Property


    <FieldMapping("Markers")> Public Property Markers() As Boolean
        Get
            Return pbMarkers
        End Get
        Set(ByVal bValue As Boolean)
            pbMarkers = bValue
        End Set
    End Property

    <FieldMapping("MarkersComments")> Public Property MarkersComments() As String
        Get
            Return pstrMarkersComments
        End Get
        Set(ByVal strValue As String)
            pstrMarkersComments = strValue
        End Set
    End Property

    Public ReadOnly Property MarkersDescription() As String
        Get
            Return FlagAndCommentsConcatenate(Me.Markers, Me.MarkersComments)
        End Get
    End Property

    <FieldMapping("Lighting")> Public Property Lighting() As Boolean
        Get
            Return pbLighting
        End Get
        Set(ByVal bValue As Boolean)
            pbLighting = bValue
        End Set
    End Property

    <FieldMapping("LightingComments")> Public Property LightingComments() As String
        Get
            Return pstrLightingComments
        End Get
        Set(ByVal strValue As String)
            pstrLightingComments = strValue
        End Set
    End Property

    Public ReadOnly Property LightingDescription() As String
        Get
            Return FlagAndCommentsConcatenate(Me.Lighting, Me.LightingComments)
        End Get
    End Property

    Public ReadOnly Property SatelliteImageIsSet() As Boolean
        Get
            Return Not pbytSatelliteImage Is Nothing
        End Get
    End Property

    ''' <summary>
    ''' The getter decodes the stored bytes once and caches the result; the setter keeps the given
    ''' Image object, re-encodes it as JPEG into the byte field, and stamps the set date.
    ''' </summary>
    Public Property SatelliteImage() As Image
        Get
            If pobjSatelliteImage Is Nothing AndAlso Not pbytSatelliteImage Is Nothing Then
                Dim objMemoryStream As New MemoryStream(pbytSatelliteImage)
                objMemoryStream.Position = 0

                ' A bitmap read from a stream needs that stream for its lifetime, so a copy is
                ' kept and the stream closed.
                Using objDecoded As New Bitmap(objMemoryStream)
                    pobjSatelliteImage = New Bitmap(objDecoded)
                End Using
                objMemoryStream.Close()
            End If

            Return pobjSatelliteImage
        End Get
        Set(ByVal objValue As Image)
            pobjSatelliteImage = objValue
            ' Assigning Nothing clears the bytes and resets the set date, so SatelliteImageIsSet
            ' becomes False.
            If objValue Is Nothing Then
                pbytSatelliteImage = Nothing
                pdtSatelliteImageSetDate = #12:00:00 AM#
            Else
                Dim objMemoryStream As New MemoryStream()
                objValue.Save(objMemoryStream, System.Drawing.Imaging.ImageFormat.Jpeg)
                ' GetBuffer returns the stream's internal array, which becomes the byte field
                ' written to the database.
                pbytSatelliteImage = objMemoryStream.GetBuffer()

                objMemoryStream.Close()

                pdtSatelliteImageSetDate = Date.Today
            End If

        End Set
    End Property

    Public ReadOnly Property SatelliteImageSetDate() As Date
        Get
            Return pdtSatelliteImageSetDate
        End Get
    End Property

    <FieldMapping("Fuel")> Public Property Fuel() As Boolean
        Get
            Return pbFuel
        End Get
        Set(ByVal bValue As Boolean)
            pbFuel = bValue
        End Set
    End Property

    <FieldMapping("FuelComments")> Public Property FuelComments() As String
        Get
            Return pstrFuelComments
        End Get
        Set(ByVal strValue As String)
            pstrFuelComments = strValue
        End Set
    End Property

    Public ReadOnly Property FuelDescription() As String
        Get
            Return FlagAndCommentsConcatenate(Me.Fuel, Me.FuelComments)
        End Get
    End Property

    <FieldMapping("SpecialProcedures")> Public Property SpecialProcedures() As String
        Get
            Return pstrSpecialProcedures
        End Get
        Set(ByVal strValue As String)
            pstrSpecialProcedures = strValue
        End Set
    End Property


    <FieldMapping("Comments")> Public Property Comments() As String
        Get
            Return pstrComments
        End Get
        Set(ByVal strValue As String)
            pstrComments = strValue
        End Set
    End Property

    <FieldMappingObjectHook()> Public Property Location() As GPSPosition
        Get
            Return pobjGPSPosition
        End Get
        Set(ByVal objValue As GPSPosition)
            ' Nothing is replaced by GPSPosition.Null, so the setter never stores Nothing.
            If objValue Is Nothing Then
                pobjGPSPosition = GPSPosition.Null
            Else
                pobjGPSPosition = objValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' When no Contact is referenced, the getter assigns the result of Contacts.Add before
    ''' returning, so merely reading Owner can create a contact that Save will later write.
    ''' </summary>
    Public Property Owner() As Contact
        Get

            If pobjOwner.ObjectIsNothing Then
                pobjOwner.Object = AirstripsDatabase.Instance.Contacts.Add
            End If

            Return pobjOwner.Object
        End Get
        Set(ByVal objValue As Contact)

            ' Nothing is rejected outright; the owner is not cleared by assigning Nothing.
            If objValue Is Nothing Then
                Throw New System.ArgumentNullException
            End If

            pobjOwner.Object = objValue
        End Set
    End Property

    ''' <summary>
    ''' Prefers Contact, falls back to Owner, and returns Contact again when both are null. For
    ''' example, a null Contact with a non-null Owner yields Owner, and a non-null Contact is
    ''' returned whatever the owner is. Reading either property can create a contact, as the getters
    ''' show.
    ''' </summary>
    Public ReadOnly Property PrimaryContact() As Contact
        Get
            If Me.Contact.IsNull Then
                If Me.Owner.IsNull Then
                    Return Me.Contact
                End If
                Return Me.Owner
            Else
                Return Me.Contact
            End If
        End Get
    End Property


    Public Property Contact() As Contact
        Get

            If pobjContact.ObjectIsNothing Then
                pobjContact.Object = AirstripsDatabase.Instance.Contacts.Add
            End If

            Return pobjContact.Object
        End Get
        Set(ByVal objValue As Contact)

            If objValue Is Nothing Then
                Throw New System.ArgumentNullException
            End If

            pobjContact.Object = objValue
        End Set
    End Property

    ''' <summary>
    ''' Replaces whatever images the workspace held with the Copy of each of this airstrip's visual
    ''' objects, so the report bitmap shows only this airstrip.
    ''' </summary>
    Public Function CreateBitmap(ByVal objEngine As ImageEditor.Workspace) As ImageEditor.Workspace.CreateReportBitmapResult

        objEngine.Images.Clear()
        For Each objImage As ImageEditor.Images.Image In Me.VisualObjects
            objEngine.Images.Add(objImage.Copy)
        Next

        Return objEngine.CreateReportBitmap
    End Function

    ''' <summary>
    ''' Called by Airstrips.Delete inside its transaction. Reading Owner or Contact here may first
    ''' add a fresh contact when none is referenced; that contact is then passed straight to Delete.
    ''' </summary>
    Friend Sub DeleteChildObjects()
        AirstripsDatabase.Instance.Contacts.Delete(Me.Owner)
        AirstripsDatabase.Instance.Contacts.Delete(Me.Contact)
        Me.Runways.DeleteAll()
    End Sub

    ''' <summary>
    ''' The two runway ID columns are not attribute-mapped, so they are copied into the slot array
    ''' here before the base class loads the mapped fields.
    ''' </summary>
    Protected Overrides Sub LoadFields(ByVal objFields As SQLFieldValues)

        Dim i As Integer
        For i = 0 To 1
            Me.pintAirstripRunwayIDs(i) = CInt(objFields("AirstripRunwayID" & i).Value)
        Next

        MyBase.LoadFields(objFields)
    End Sub

    ''' <summary>
    ''' Adds the two runway ID columns to the attribute-mapped fields so they are written together
    ''' with the rest of the airstrip row.
    ''' </summary>
    Protected Overrides Function SaveFields() As SQLFieldValues
        Dim objFields As SQLFieldValues
        objFields = MyBase.SaveFields

        Dim i As Integer
        For i = 0 To 1
            objFields.Add(New SQLFieldValue("AirstripRunwayID" & i, pintAirstripRunwayIDs(i)))
        Next

        Return objFields
    End Function

    ''' <summary>
    ''' The Name check happens before anything else; a Nothing name also fails, because VB treats
    ''' Nothing as equal to String.Empty. In evaluation mode the method returns without writing
    ''' anything and without raising an error.
    ''' </summary>
    Public Sub Save()

        If Me.Name = String.Empty Then
            Throw New ArgumentNullException("Name is null")
        End If

        If AirstripsDB.AirstripsDatabase.Instance.Licencing.IsEvalutionMode Then
            Exit Sub
        End If

        Using objScope As New LocalTransactionScope(Me.ParentDatabase)
            ' Contacts are saved first so that the OwnerID and ContactID columns written by
            ' MyBase.Save refer to rows that have keys.
            Me.Contact.Save()
            Me.Owner.Save()

            ' Runways must be saved before the airstrip row, because SaveFields writes these
            ' returned IDs into AirstripRunwayID0 and AirstripRunwayID1.
            Me.pintAirstripRunwayIDs = Me.Runways.SaveAll

            MyBase.Save()

            ' Visual objects are saved after the airstrip row, and the runway image links are
            ' written afterwards, because SaveImage reads each visual object's ID, which exists
            ' only once that object has been saved.
            Me.VisualObjects.SaveAll()

            Dim i As Integer
            For i = 0 To 1
                Me.Runways.Item(i).SaveImage()
            Next

            ' Complete is reached only when every step above has succeeded; an exception leaves
            ' the scope uncompleted.
            objScope.Complete()

        End Using
    End Sub

    ''' <summary>
    ''' Renders a flag and its free-text comment for the description properties. True with "faded"
    ''' gives "Yes. faded"; False with an empty comment gives "No.".
    ''' </summary>
    Private Function FlagAndCommentsConcatenate(ByVal bFlag As Boolean, ByVal strComments As String) As String
        Dim strFlagDescription As String

        If bFlag Then
            strFlagDescription = "Yes."
        Else
            strFlagDescription = "No."
        End If
        If Not strComments = String.Empty Then
            strFlagDescription = strFlagDescription & " " & strComments
        End If

        Return strFlagDescription
    End Function

End Class

''' <summary>
''' Reference data for the airstrip; it has no table of its own and is persisted through the owning
''' Airstrip's row via the object hook.
''' </summary>
Public Class AirstripReference
    Private pstrTrack As String
    Private pintDistance As Integer
    Private pintLowestSafeAltitude As Integer

    <FieldMapping("ReferenceTrack")> Public Property Track() As String
        Get
            Return pstrTrack
        End Get
        Set(ByVal strValue As String)
            pstrTrack = strValue
        End Set
    End Property

    <FieldMapping("ReferenceDistance")> Public Property Distance() As Integer
        Get
            Return pintDistance
        End Get
        Set(ByVal intValue As Integer)
            ' Negative distances are refused with ArgumentException; zero is allowed.
            If intValue < 0 Then Throw New System.ArgumentException
            pintDistance = intValue
        End Set
    End Property

    <FieldMapping("ReferenceLowestSafeAltitude")> Public Property LowestSafeAltitude() As Integer
        Get
            Return pintLowestSafeAltitude
        End Get
        Set(ByVal intValue As Integer)
            ' Same rule as Distance: zero and positive values only.
            If intValue < 0 Then Throw New System.ArgumentException
            pintLowestSafeAltitude = intValue
        End Set
    End Property
End Class


''' <summary>
''' One runway row; its drawing lives among the owning airstrip's visual objects and is linked to it
''' through VisualObjectID.
''' </summary>
Public Class AirstripRunway
    Inherits DatabaseObjectUsingAttributes

    Private pstrSlope As String
    Private pshtLength As Short
    Private pshtWidth As Short
    Private pshtStripWidth As Short

    Private pobjDirection As RunwayDirection = RunwayDirection.Null
    Private pobjVisualObject As AirstripVisualObject
    Private pintVisualObjectID As Integer
    Private pstrSurface As String = String.Empty

    Friend Sub New(ByVal objParent As AirstripRunways)
        MyBase.New(objParent)
    End Sub

    Friend ReadOnly Property ID() As Integer
        Get
            Return CInt(MyBase.DistinctValue)
        End Get
    End Property

    ''' <summary>
    ''' Finds this runway's slot by comparing references during enumeration of the parent
    ''' collection, so the result is 0 or 1. A runway not held in either slot throws
    ''' ArgumentException.
    ''' </summary>
    ReadOnly Property Index() As Integer
        Get
            Dim i As Integer = 0
            For Each objItem As AirstripRunway In Me.ParentRunways
                If objItem Is Me Then
                    Return i
                End If
                i += 1
            Next
            Throw New System.ArgumentException
        End Get
    End Property


    ''' <summary>
    ''' Starts from the image associated with the runway's Surface when that surface exists,
    ''' otherwise from the predefined default, and adds it to the airstrip's visual objects.
    ''' Direction is copied even when it is Null, while Length is copied only when above zero, so a
    ''' length of 0 keeps the template's own length.
    ''' </summary>
    Public Function ImageCreate() As AirstripImage
        If ImageIsSet Then
            Throw New System.MethodAccessException("Image already created")
        End If
        Dim objImage As AirstripImage
        If AirstripsDatabase.Instance.Surfaces.Exists(Me.Surface) Then
            objImage = CType(AirstripsDatabase.Instance.Surfaces(Me.Surface).AssociatedAirstrip.Copy, AirstripImage)
        Else
            objImage = CType(AirstripsDatabase.Instance.PredefinedImages.AirstripDefault.Copy, AirstripImage)
        End If

        pobjVisualObject = Me.ParentRunways.ParentAirstrip.VisualObjects.Add(objImage)
        objImage.Direction = Me.Direction
        If Me.Length > 0 Then
            objImage.Length = Me.Length
        End If
        Return objImage
    End Function

    Public ReadOnly Property Image() As AirstripImage
        Get
            If Not Me.ImageIsSet Then
                ' Reading Image calls ImageIsSet first, which can resolve a stored VisualObjectID,
                ' so a runway loaded from the database still returns its drawing.
                Throw New System.MethodAccessException
            End If

            Return CType(pobjVisualObject.Image, AirstripImage)
        End Get
    End Property

    ''' <summary>
    ''' Throws MethodAccessException when no image is set, because it reads Image before deleting.
    ''' </summary>
    Public Sub ImageClear()
        ' Image loads the object first when the runway was read from the database.
        Me.ParentRunways.ParentAirstrip.VisualObjects.Delete(Me.Image)

        pobjVisualObject = Nothing
        ' The stored ID is cleared too; otherwise ImageLoad would keep searching for the deleted
        ' object on every call.
        pintVisualObjectID = 0
    End Sub

    ''' <summary>
    ''' Writes only the VisualObjectID column with a direct UPDATE on this runway's row, so the
    ''' runway must already have an ID; Airstrip.Save calls it after both SaveAll calls for that
    ''' reason. A runway without an image writes 0.
    ''' </summary>
    Friend Sub SaveImage()
        Dim objSQLUpdate As New SQLUpdate
        objSQLUpdate.TableName = "AirstripRunway"
        If Me.ImageIsSet Then
            objSQLUpdate.Fields.Add("VisualObjectID", Me.pobjVisualObject.ID)
        Else
            objSQLUpdate.Fields.Add("VisualObjectID", 0)
        End If

        objSQLUpdate.Where.Add("AirstripRunwayID", ComparisonOperator.EqualTo, Me.ID)

        ParentDatabase.Transactions.ExecuteNonQuery(objSQLUpdate)

    End Sub

    Public ReadOnly Property ImageIsSet() As Boolean
        Get
            Return Not ImageLoad() Is Nothing
        End Get
    End Property

    Private ReadOnly Property ParentRunways() As AirstripRunways
        Get
            Return DirectCast(Me.ParentCollection, AirstripRunways)
        End Get
    End Property

    ''' <summary>
    ''' Resolves the stored ID against the airstrip's visual object list only while nothing is
    ''' cached. The loop does not stop at a match, so the last matching object wins, and when
    ''' nothing matches the result stays Nothing and the search is repeated on the next call.
    ''' </summary>
    Private Function ImageLoad() As AirstripVisualObject
        If pobjVisualObject Is Nothing AndAlso Not pintVisualObjectID = 0 Then

            Dim objObject As AirstripVisualObject
            For Each objObject In Me.ParentRunways.ParentAirstrip.VisualObjects.List
                If objObject.ID = pintVisualObjectID Then
                    pobjVisualObject = objObject
                End If
            Next

        End If
        Return pobjVisualObject
    End Function

    ''' <summary>
    ''' Private, yet still mapped, so the library loads and saves the raw ID while callers work
    ''' through Image and ImageLoad.
    ''' </summary>
    <FieldMapping("VisualObjectID")> Private Property VisualObjectID() As Integer
        Get
            Return pintVisualObjectID
        End Get
        Set(ByVal intValue As Integer)
            pintVisualObjectID = intValue
        End Set
    End Property

    <FieldMappingObjectHook()> Public Property Direction() As RunwayDirection
        Get
            Return pobjDirection
        End Get
        Set(ByVal objValue As RunwayDirection)
            ' Nothing is rejected; a Null direction is stored but not pushed to the image, so the
            ' image keeps its previous direction.
            If objValue Is Nothing Then
                Throw New System.ArgumentNullException
            End If

            pobjDirection = objValue
            ' The non-short-circuit And still evaluates ImageIsSet, and with it ImageLoad, even
            ' when the value is Null.
            If ImageIsSet And Not objValue.IsNull Then
                Me.Image.Direction = objValue
            End If
        End Set
    End Property

    <FieldMapping("Length")> Public Property Length() As Short
        Get
            Return pshtLength
        End Get
        Set(ByVal shtValue As Short)
            ' Negative lengths are rejected; Width and StripWidth have no such check.
            If shtValue < 0 Then
                Throw New System.ArgumentException
            End If
            pshtLength = shtValue
        End Set
    End Property


    <FieldMapping("StripWidth")> Public Property StripWidth() As Short
        Get
            Return pshtStripWidth
        End Get
        Set(ByVal shtValue As Short)
            pshtStripWidth = shtValue
        End Set
    End Property

    <FieldMapping("Width")> Public Property Width() As Short
        Get
            Return pshtWidth
        End Get
        Set(ByVal shtValue As Short)
            pshtWidth = shtValue
        End Set
    End Property

    <FieldMapping("Slope")> Public Property Slope() As String
        Get
            Return pstrSlope
        End Get
        Set(ByVal strValue As String)
            pstrSlope = strValue
        End Set
    End Property

    <FieldMapping("Surface")> Public Property Surface() As String
        Get
            Return pstrSurface
        End Get
        Set(ByVal strValue As String)
            pstrSurface = strValue
        End Set
    End Property

    ''' <summary>
    ''' Friend, so within the shown code runways are written through AirstripRunways.SaveAll, which
    ''' also collects their IDs for the airstrip.
    ''' </summary>
    Friend Overloads Sub Save()
        MyBase.Save()
    End Sub

End Class


''' <summary>
''' A fixed pair of runway slots rather than a query-backed list; slot contents come from the IDs
''' the airstrip stored.
''' </summary>
<DistinctField("AirstripRunwayID", True)> <TableAttribute("AirstripRunway")> Public Class AirstripRunways
    Inherits DatabaseObjects.Generic.DatabaseObjectsUsingAttributes(Of AirstripRunway)
    Implements IEnumerable(Of AirstripRunway)
    Private pobjItems(1) As AirstripRunway

    ''' <summary>
    ''' A 0 ID produces a new unsaved runway, and any other ID is loaded through the base
    ''' collection. The array must have at least two entries.
    ''' </summary>
    Friend Sub New(ByVal intAirstripRunwaysIDs() As Integer, ByVal objParentAirstrip As Airstrip)
        MyBase.New(objParentAirstrip)

        Dim i As Integer
        For i = 0 To 1
            If intAirstripRunwaysIDs(i) = 0 Then
                pobjItems(i) = New AirstripRunway(Me)
            Else
                pobjItems(i) = MyBase.Object(intAirstripRunwaysIDs(i))
            End If
        Next

    End Sub

    Friend ReadOnly Property ParentAirstrip() As Airstrip
        Get
            Return DirectCast(MyBase.Parent, Airstrip)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As AirstripRunway
        Get
            ' Only indexes 0 and 1 exist; any other index raises the array's
            ' IndexOutOfRangeException.
            Return pobjItems(intIndex)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return 2
        End Get
    End Property

    ''' <summary>
    ''' Deletes through the base collection for both slots, including slots holding runways that
    ''' were never saved.
    ''' </summary>
    Friend Sub DeleteAll()
        For Each objRunway As AirstripRunway In Me
            MyBase.ObjectDelete(objRunway)
        Next
    End Sub

    ''' <summary>
    ''' Saves both slots in order and returns their IDs in the same order, for example {id of slot
    ''' 0, id of slot 1}, which the airstrip stores in its runway ID columns.
    ''' </summary>
    Friend Function SaveAll() As Integer()
        Dim intResult(1) As Integer
        Dim i As Integer
        For i = 0 To 1
            pobjItems(i).Save()
            intResult(i) = pobjItems(i).ID
        Next

        Return intResult
    End Function

    ''' <summary>
    ''' Used by the base collection whenever it needs a fresh runway instance, such as when
    ''' MyBase.Object loads a saved row.
    ''' </summary>
    Protected Overrides Function ItemInstance_() As AirstripRunway
        Return New AirstripRunway(Me)
    End Function

    ''' <summary>
    ''' Returns an enumerator over a copy of the two slots taken at call time, so both slots are
    ''' yielded even when they hold unsaved runways.
    ''' </summary>
    Private Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of AirstripRunway) Implements System.Collections.Generic.IEnumerable(Of AirstripRunway).GetEnumerator
        Dim objRunways As New List(Of AirstripRunway)
        For Each objAirstripRunway As AirstripRunway In pobjItems
            objRunways.Add(objAirstripRunway)
        Next
        Return objRunways.GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return Me.GetEnumerator
    End Function
End Class

''' <summary>
''' Airstrips are keyed and ordered by Name and identified by the AirstripID column.
''' </summary>
<KeyField("Name")> <DistinctField("AirstripID", True)> <Table("Airstrip")> <OrderByField("Name")> Public Class Airstrips
    Inherits DatabaseObjects.Generic.DatabaseObjectsListKeyedUsingAttributes(Of Airstrip, String)

    Friend Sub New(ByVal objDatabase As DatabaseObjects.Database)
        MyBase.New(objDatabase)
    End Sub

    ''' <summary>
    ''' Child rows are deleted before the airstrip row, within one transaction that a failure
    ''' rolls back.
    ''' </summary>
    Public Sub Delete(ByRef objAirstrip As Airstrip)
        ParentDatabase.Transactions.Begin()
        Try
            objAirstrip.DeleteChildObjects()

            MyBase.ObjectDelete(objAirstrip)
        Catch
            ParentDatabase.Transactions.Rollback()
            Throw
        End Try
        ParentDatabase.Transactions.Commit()
    End Sub

    ''' <summary>
    ''' Wraps the text in LIKE wildcards, so "ab" matches any name containing "ab", and an empty
    ''' string matches every non-null name.
    ''' </summary>
    Public Function Search(ByVal strName As String) As Airstrip()
        Dim objConditions As New DatabaseObjects.SQL.SQLConditions

        objConditions.Add("Name", ComparisonOperator.Like, "%" & strName & "%")

        Return Me.ObjectsSearch(objConditions).ToArray
    End Function

    ''' <summary>
    ''' Same substring match as Search, applied to the Abbreviation column.
    ''' </summary>
    Public Function SearchByAbbreviaiton(ByVal strAbbreviation As String) As Airstrip()
        Dim objConditions As New DatabaseObjects.SQL.SQLConditions

        objConditions.Add("Abbreviation", ComparisonOperator.Like, "%" & strAbbreviation & "%")

        Return Me.ObjectsSearch(objConditions).ToArray
    End Function

    ''' <summary>
    ''' The base collection calls this to create each Airstrip it loads, setting this collection as
    ''' the parent.
    ''' </summary>
    Protected Overrides Function ItemInstance_() As Airstrip
        Return New Airstrip(Me)
    End Function
End Class
