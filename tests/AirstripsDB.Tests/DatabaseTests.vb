Imports System.IO
Imports AirstripsDB
Imports DatabaseObjects.SQL

''' <summary>
''' The tests use Db, Folder, Connect, Query and AirstripSave inherited from TestDatabase, and each
''' test opens no connection of its own before its first use of Db.
''' </summary>
Public Class DatabaseTests
    Inherits TestDatabase

    ''' <summary>
    ''' Builds SELECT Value FROM Options WHERE Name = 'DatabaseVersion' and returns the values Query
    ''' reads. If the option row were missing, the list would be empty and the version assertions
    ''' would fail rather than throw.
    ''' </summary>
    Private Function DatabaseVersion() As List(Of String)
        Dim objSelect As New SQLSelect
        objSelect.Fields.Add("Value")
        objSelect.Tables.Add("Options")
        objSelect.Where.Add("Name", ComparisonOperator.EqualTo, "DatabaseVersion")
        Return Query(objSelect)
    End Function

    <Fact>
    Public Sub ConnectCreatesEveryTableAtVersion2AndReconnectKeepsData()
        Assert.True(File.Exists(Path.Combine(Folder, "Airstrips.mdb")))
        For Each strTable As String In New String() {"Airstrip", "AirstripVisualObject", "AirstripVisualObjectPoint", "AirstripRunway", "Contact", "Options", "UserLogins"}
            Assert.True(Db.TableExists(strTable), strTable)
        Next
        ' A name that was never created must be reported absent, or the loop above would prove
        ' nothing.
        Assert.False(Db.TableExists("NoSuchTable"))
        Assert.Equal(New String() {"2"}, DatabaseVersion().ToArray)

        ' The bitmap is set after the first save and saved again, so the reconnect check covers an
        ' update that writes the image, not only the first insert.
        Dim objAirstrip As Airstrip = AirstripSave("Kept Strip", "KEPT")
        objAirstrip.SatelliteImage = New Bitmap(4, 4)
        objAirstrip.Save()

        ' Connecting again to an existing file must leave the version row at 2 and keep the saved
        ' data.
        Connect()
        Assert.Equal(New String() {"2"}, DatabaseVersion().ToArray)
        Assert.True(Db.Airstrips.Exists("Kept Strip"))
        Assert.Equal("KEPT", Db.Airstrips("Kept Strip").Abbreviation)
        Assert.True(Db.Airstrips("Kept Strip").SatelliteImageIsSet)
    End Sub

    <Fact>
    Public Sub UserLoginIsRecordedAndDisconnectOrNextConnectRemovesIt()
        ' Each login row carries the computer name from Dns.GetHostName, so the rows written from
        ' this computer can be found again.
        Db.UserLogins.Add()
        Assert.Equal(1, Db.UserLogins.Count)
        For Each objLogin As UserLogin In Db.UserLogins
            Assert.Equal(System.Net.Dns.GetHostName, objLogin.ComputerName)
        Next
        Db.Disconnect()
        Assert.Equal(0, Db.UserLogins.Count)

        ' A login left behind by this computer (no Disconnect) is cleared by the next Connect.
        Db.UserLogins.Add()
        ' The row added above is not removed by a Disconnect; the Connect must clear it.
        Connect()
        Assert.Equal(0, Db.UserLogins.Count)
    End Sub

    ''' <summary>
    ''' The cases are a code that is too short and a long code of one repeated letter; each must be
    ''' rejected.
    ''' </summary>
    <Theory>
    <InlineData("ABC")>
    <InlineData("AAAAAAAAAAAAAAAAAAAA")>
    Public Sub MalformedOrForeignCodeIsRefused(ByVal strCode As String)
        Dim objLicencing As Licencing = Db.Licencing
        Assert.False(objLicencing.RegistrationCodeIsValid(strCode))
        ' ThrowsAny accepts any exception type; the assertions after it check that a failed
        ' attempt leaves no registration and zero licences.
        Assert.ThrowsAny(Of Exception)(Sub() objLicencing.Register(strCode))
        Assert.ThrowsAny(Of Exception)(Sub() objLicencing.UserLicencesPurchased(strCode))
        Assert.False(objLicencing.IsRegistered)
        Assert.Equal(0, objLicencing.UserLicences)
    End Sub

    <Fact>
    Public Sub EvaluationModeSavesNothing()
        ' Evaluation mode is off on a fresh connection until Evaluate turns it on.
        Assert.False(Db.Licencing.IsEvalutionMode)
        Db.Licencing.Evaluate()
        Assert.True(Db.Licencing.IsEvalutionMode)

        ' The save runs without error but writes nothing, so neither Exists nor Search finds the
        ' airstrip.
        AirstripSave("Evaluated Strip", "EVAL")
        Assert.False(Db.Airstrips.Exists("Evaluated Strip"))
        Assert.Empty(Db.Airstrips.Search("Evaluated"))
    End Sub

    <Fact>
    Public Sub SavedAirstripIsFoundByNameAndAbbreviationAndDeleted()
        AirstripSave("Hillside", "HILL")
        AirstripSave("Riverside", "RIVR")

        ' "illsi" sits inside "Hillside", so Search matches any part of a name; "IL" matches HILL
        ' but not RIVR, and "side" matches both names.
        Dim objFound() As Airstrip = Db.Airstrips.Search("illsi")
        Assert.Equal("Hillside", Assert.Single(objFound).Name)
        Assert.Equal("Hillside", Assert.Single(Db.Airstrips.SearchByAbbreviaiton("IL")).Name)
        Assert.Equal(2, Db.Airstrips.Search("side").Length)

        ' Delete takes the object that Search returned, not a name.
        Db.Airstrips.Delete(objFound(0))
        Assert.Empty(Db.Airstrips.Search("Hillside"))
        Assert.False(Db.Airstrips.Exists("Hillside"))
        Assert.True(Db.Airstrips.Exists("Riverside"))
    End Sub
End Class
