Imports DatabaseObjects
Imports DatabaseObjects.SQL

''' <summary>
''' Base of a program's database: connects one Microsoft Access database and holds the
''' DatabaseObjects Database that its collections (Options, UserLogins, ...) share.
''' </summary>
Public MustInherit Class DatabaseBase

    Private pobjDatabase As Database

    ''' <summary>
    ''' Connects the Microsoft Access database strName & ".mdb" in strFolder.
    ''' </summary>
    Protected Sub ConnectAccess(ByVal strFolder As String, ByVal strName As String)
        pobjDatabase = New Database("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                    System.IO.Path.Combine(strFolder, strName & ".mdb"), Database.ConnectionType.MicrosoftAccess)
    End Sub

    ''' <summary>
    ''' The database connected by ConnectAccess; Nothing before it.
    ''' </summary>
    Public ReadOnly Property Database() As Database
        Get
            Return pobjDatabase
        End Get
    End Property

    ''' <summary>
    ''' True when the connected database holds a table named strName.
    ''' </summary>
    Public Function TableExists(ByVal strName As String) As Boolean
        Dim bExists As Boolean

        pobjDatabase.Connection.Start()
        Dim objReader As System.Data.IDataReader = pobjDatabase.Connection.Execute(New SQLTableExists(strName))
        bExists = objReader.Read()
        objReader.Close()
        pobjDatabase.Connection.Finished()

        Return bExists
    End Function

End Class
