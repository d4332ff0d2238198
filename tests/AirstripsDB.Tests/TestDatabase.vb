Imports System.IO
Imports AirstripsDB
Imports DatabaseObjects.SQL

' AirstripsDatabase is one shared instance, so tests that connect it must not run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Connects the shared database on a new temporary folder, as Startup does before the
''' registration dialog, and removes the folder afterwards.
''' </summary>
Public MustInherit Class TestDatabase
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "AirstripsDBTests_" & Guid.NewGuid.ToString("N"))

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        Connect()
    End Sub

    Protected Shared ReadOnly Property Db() As AirstripsDatabase
        Get
            Return AirstripsDatabase.Instance
        End Get
    End Property

    Protected Sub Connect()
        Db.Connect(Folder, "", "")
    End Sub

    ''' <summary>
    ''' A new airstrip with the given name and abbreviation, saved.
    ''' </summary>
    Protected Shared Function AirstripSave(ByVal strName As String, ByVal strAbbreviation As String) As Airstrip
        Dim objAirstrip As Airstrip = Db.Airstrips.Add()
        objAirstrip.Name = strName
        objAirstrip.Abbreviation = strAbbreviation
        objAirstrip.Save()
        Return objAirstrip
    End Function

    ''' <summary>
    ''' Runs a query through the connected database and returns its first column as text.
    ''' </summary>
    Protected Shared Function Query(ByVal objSelect As SQLSelect) As List(Of String)
        Dim objValues As New List(Of String)
        Db.Database.Connection.Start()
        Dim objReader As System.Data.IDataReader = Db.Database.Connection.Execute(objSelect)
        While objReader.Read
            objValues.Add(CStr(objReader(0)))
        End While
        objReader.Close()
        Db.Database.Connection.Finished()
        Return objValues
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
