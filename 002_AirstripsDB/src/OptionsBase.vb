Imports DatabaseObjects
Imports DatabaseObjects.SQL


''' <summary>
''' Options class is used exclusively within the DatabaseBase class (and its derivatives), 
''' and via the History object HistorySettings.
''' 
''' This is an example of simple object with no collections config.  Rather than leave unbound collection logic, 
''' The class is marked ABSTRACT.  This forces and inheriting class to be created and  methods to be implemented.
''' 
''' The table stores a name and value.  This can be used to store settings
''' This can be used for testing program settings
''' 
''' </summary>
''' <remarks></remarks>
<TableAttribute("***SeeOverride***")>
<KeyField("Name")>
<DistinctField("Name")>
Public MustInherit Class OptionsBase
    Inherits DatabaseObjectsUsingAttributes

    Private pstrTableName As String

    Protected Sub New(ByVal strTableName As String, ByVal objDatabaseBase As DatabaseBase)
        MyBase.New(objDatabaseBase.Database)
        pstrTableName = strTableName
        If Not objDatabaseBase.TableExists(strTableName) Then CreateTable(objDatabaseBase.Database, strTableName)
    End Sub

    Private Sub CreateTable(ByVal objDatabase As Database, ByVal strOptionsTableName As String)
        Dim objCreateTable As New SQLCreateTable

        With objCreateTable
            .Name = strOptionsTableName
            .Fields.Add("Name", DataType.VariableCharacter, 30)
            .Fields.Add("Value", DataType.VariableCharacter, 100)
        End With
        objDatabase.Connection.ExecuteNonQueryWithConnect(objCreateTable)
    End Sub
    ''' <summary>
    ''' setting property updates the table with the given value.  Hence it
    ''' will be re(loaded) and will always have the latest value from the
    ''' database stored within it.
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Protected Friend Property Value(ByVal strName As String) As String
        Get
            If ObjectExists(strName) Then
                Return CType(ObjectByKey(strName), [Option]).Value
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            Dim objOption As [Option]

            If ObjectExists(strName) Then
                objOption = CType(ObjectByKey(strName), [Option])
                objOption.Value = value
            Else
                objOption = New [Option](Me)
                objOption.Name = strName
                objOption.Value = value
            End If
            objOption.Save()
        End Set
    End Property

#Region "Enumerable Specific"
    Protected Overrides Function ItemInstance() As IDatabaseObject
        Return New [Option](Me)
    End Function
    Protected Overrides Function TableName() As String
        Return pstrTableName
    End Function
    Protected Overrides Function TableJoins(ByVal objPrimaryTable As SQLSelectTable, ByVal objTables As SQL.SQLSelectTables) As SQLSelectTableJoins
        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' Option is an example of properties must be only be saved on modification
    ''' </summary>
    ''' <remarks></remarks>
    Private Class [Option]
        Inherits DatabaseObjectUsingAttributes

        Public Sub New(ByVal objParentCollection As DatabaseObjects.DatabaseObjects)
            MyBase.New(objParentCollection)
        End Sub

        Public Property Name() As String
            Get
                Return DirectCast(DistinctValue, String)
            End Get
            Set(ByVal value As String)
                DistinctValue = value
            End Set
        End Property

        <FieldMapping("Value")>
        Public Value As String

        Public Shadows Sub Save()
            MyBase.Save()
        End Sub
    End Class
End Class
