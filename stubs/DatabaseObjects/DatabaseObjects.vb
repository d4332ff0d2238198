' Stands in for the DatabaseObjects library and the Access engine (see the README): the collections, each
' a view of one table. Every query reads the database, so an object added but never saved is not found.
Imports DatabaseObjects.SQL

''' <summary>
''' A collection of the rows of one table (narrowed by Subset), belonging to a database or to a parent object.
''' </summary>
Public MustInherit Class DatabaseObjects

    Private pobjDatabase As Database
    Private pobjParent As DatabaseObject

    Protected Sub New(ByVal objDatabase As Database)
        pobjDatabase = objDatabase
    End Sub

    ''' <summary>
    ''' A collection that belongs to an object, in the object's database.
    ''' </summary>
    Protected Sub New(ByVal objParent As DatabaseObject)
        pobjParent = objParent
        pobjDatabase = objParent.ParentDatabase
    End Sub

    Public ReadOnly Property ParentDatabase() As Database
        Get
            Return pobjDatabase
        End Get
    End Property

    Public ReadOnly Property Parent() As DatabaseObject
        Get
            Return pobjParent
        End Get
    End Property

#Region "Overridables"
    Protected MustOverride Function TableName() As String
    Protected MustOverride Function DistinctFieldName() As String
    Protected MustOverride Function DistinctFieldAutoIncrements() As Boolean
    Protected MustOverride Function KeyFieldName() As String
    Protected MustOverride Function OrderBy() As SQLSelectOrderByFields
    Protected MustOverride Function Subset() As SQLConditions
    Protected MustOverride Function TableJoins(ByVal objPrimaryTable As SQLSelectTable, ByVal objTables As SQLSelectTables) As SQLSelectTableJoins

    ''' <summary>
    ''' A new, unsaved object of this collection.
    ''' </summary>
    Protected MustOverride Function ItemInstance() As IDatabaseObject

    Friend Function GetTableName() As String
        Return TableName()
    End Function

    Friend Function GetDistinctFieldName() As String
        Return DistinctFieldName()
    End Function

    Friend Function GetDistinctFieldAutoIncrements() As Boolean
        Return DistinctFieldAutoIncrements()
    End Function
#End Region

#Region "Queries"
    ''' <summary>
    ''' Loads the objects whose rows meet the conditions and the Subset, in OrderBy order.
    ''' </summary>
    Friend Function LoadObjects(ByVal objConditions As SQLConditions) As List(Of IDatabaseObject)
        Dim objSelect As New SQLSelect
        Dim objPrimaryTable As SQLSelectTable = objSelect.Tables.Add(TableName())
        objSelect.Tables.Joins = TableJoins(objPrimaryTable, objSelect.Tables)
        objSelect.Where.AddRange(Subset())
        objSelect.Where.AddRange(objConditions)
        objSelect.OrderBy = OrderBy()

        Dim objObjects As New List(Of IDatabaseObject)
        pobjDatabase.Connection.Start()
        Try
            Using objReader As IDataReader = pobjDatabase.Connection.Execute(objSelect)
                While objReader.Read()
                    Dim objFields As New SQLFieldValues
                    For intIndex As Integer = 0 To objReader.FieldCount - 1
                        Dim objValue As Object = objReader.GetValue(intIndex)
                        If TypeOf objValue Is DBNull Then objValue = Nothing
                        objFields.Add(objReader.GetName(intIndex), objValue)
                    Next

                    Dim objObject As IDatabaseObject = ItemInstance()
                    objObject.DistinctValue = objFields(DistinctFieldName()).Value
                    objObject.LoadFields(objFields)
                    objObject.IsSaved = True
                    objObjects.Add(objObject)
                End While
            End Using
        Finally
            pobjDatabase.Connection.Finished()
        End Try
        Return objObjects
    End Function

    ''' <summary>
    ''' The conditions for one field equal to a value.
    ''' </summary>
    Private Function FieldEquals(ByVal strFieldName As String, ByVal objValue As Object) As SQLConditions
        Dim objConditions As New SQLConditions
        objConditions.Add(strFieldName, ComparisonOperator.EqualTo, objValue)
        Return objConditions
    End Function

    ''' <summary>
    ''' The saved object with the distinct value; throws when there is none.
    ''' </summary>
    Protected Function [Object](ByVal objDistinctValue As Object) As IDatabaseObject
        Dim objObjects As List(Of IDatabaseObject) = LoadObjects(FieldEquals(DistinctFieldName(), objDistinctValue))
        If objObjects.Count = 0 Then Throw New KeyNotFoundException("No " & TableName() & " row has " & DistinctFieldName() & " " & CStr(objDistinctValue))
        Return objObjects(0)
    End Function

    Friend Function GetObject(ByVal objDistinctValue As Object) As IDatabaseObject
        Return [Object](objDistinctValue)
    End Function

    ''' <summary>
    ''' The saved object with the key; throws when there is none.
    ''' </summary>
    Protected Function ObjectByKey(ByVal objKey As Object) As IDatabaseObject
        Dim objObjects As List(Of IDatabaseObject) = LoadObjects(FieldEquals(KeyFieldName(), objKey))
        If objObjects.Count = 0 Then Throw New KeyNotFoundException("No " & TableName() & " row has " & KeyFieldName() & " " & CStr(objKey))
        Return objObjects(0)
    End Function

    ''' <summary>
    ''' True when a saved object has the key.
    ''' </summary>
    Protected Function ObjectExists(ByVal objKey As Object) As Boolean
        Return LoadObjects(FieldEquals(KeyFieldName(), objKey)).Count > 0
    End Function

    Protected Function ObjectsSearch(ByVal objConditions As SQLConditions) As List(Of IDatabaseObject)
        Return LoadObjects(objConditions)
    End Function

    ''' <summary>
    ''' The number of saved objects.
    ''' </summary>
    Protected Function ObjectsCount() As Integer
        Return LoadObjects(Nothing).Count
    End Function

    ''' <summary>
    ''' Deletes the object's row; an object never saved is left alone.
    ''' </summary>
    Protected Sub ObjectDelete(ByVal objObject As IDatabaseObject)
        If Not objObject.IsSaved Then Return

        Dim objDelete As New SQLDelete
        objDelete.TableName = TableName()
        objDelete.Where.Add(DistinctFieldName(), ComparisonOperator.EqualTo, objObject.DistinctValue)
        pobjDatabase.Connection.ExecuteNonQuery(objDelete)
        objObject.IsSaved = False
    End Sub
#End Region

End Class

''' <summary>
''' A collection whose table, distinct, key and order-by fields come from its class's attributes.
''' </summary>
Public MustInherit Class DatabaseObjectsUsingAttributes
    Inherits DatabaseObjects

    Protected Sub New(ByVal objDatabase As Database)
        MyBase.New(objDatabase)
    End Sub

    Protected Sub New(ByVal objParent As DatabaseObject)
        MyBase.New(objParent)
    End Sub

    Private Function ClassAttribute(Of TAttribute As Attribute)() As TAttribute
        Dim aobjAttributes() As Object = Me.GetType().GetCustomAttributes(GetType(TAttribute), True)
        If aobjAttributes.Length = 0 Then Return Nothing
        Return DirectCast(aobjAttributes(0), TAttribute)
    End Function

    Protected Overrides Function TableName() As String
        Dim objTable As TableAttribute = ClassAttribute(Of TableAttribute)()
        If objTable Is Nothing Then Throw New InvalidOperationException(Me.GetType().Name & " has no Table attribute")
        Return objTable.Name
    End Function

    Protected Overrides Function DistinctFieldName() As String
        Dim objDistinctField As DistinctFieldAttribute = ClassAttribute(Of DistinctFieldAttribute)()
        If objDistinctField Is Nothing Then Throw New InvalidOperationException(Me.GetType().Name & " has no DistinctField attribute")
        Return objDistinctField.Name
    End Function

    Protected Overrides Function DistinctFieldAutoIncrements() As Boolean
        Dim objDistinctField As DistinctFieldAttribute = ClassAttribute(Of DistinctFieldAttribute)()
        Return objDistinctField IsNot Nothing AndAlso objDistinctField.AutoIncrements
    End Function

    ''' <summary>
    ''' The KeyField attribute's field, or an empty string without one.
    ''' </summary>
    Protected Overrides Function KeyFieldName() As String
        Dim objKeyField As KeyFieldAttribute = ClassAttribute(Of KeyFieldAttribute)()
        If objKeyField Is Nothing Then Return String.Empty
        Return objKeyField.Name
    End Function

    ''' <summary>
    ''' Ascending by the OrderByField attribute's field, or Nothing without one.
    ''' </summary>
    Protected Overrides Function OrderBy() As SQLSelectOrderByFields
        Dim objOrderByField As OrderByFieldAttribute = ClassAttribute(Of OrderByFieldAttribute)()
        If objOrderByField Is Nothing Then Return Nothing
        Dim objOrderBy As New SQLSelectOrderByFields
        objOrderBy.Add(objOrderByField.Name)
        Return objOrderBy
    End Function

    Protected Overrides Function Subset() As SQLConditions
        Return Nothing
    End Function

    Protected Overrides Function TableJoins(ByVal objPrimaryTable As SQLSelectTable, ByVal objTables As SQLSelectTables) As SQLSelectTableJoins
        Return Nothing
    End Function
End Class
