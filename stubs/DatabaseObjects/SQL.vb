' Stands in for the DatabaseObjects library and the Access engine (see the README): the SQL statement
' classes, rendered as SQLite text. Values always travel as parameters, never inside the text.

Namespace SQL

    ''' <summary>
    ''' Only equality and LIKE exist here; the DatabaseObjects library's ComparisonOperator also has
    ''' not-equal, less-than and greater-than comparisons, so no condition in this stub can express
    ''' those.
    ''' </summary>
    Public Enum ComparisonOperator
        EqualTo
        [Like]
    End Enum

    ''' <summary>
    ''' Column types; each is given the SQLite type name that Mono.Data.Sqlite reads back as the matching .NET type.
    ''' </summary>
    Public Enum DataType
        ''' <summary>
        ''' This stub has fewer column types than the library's DataType, which also has types such
        ''' as BigInteger and Decimal. Types the Select Case in SQLTableField.SQL does not name,
        ''' Binary and Image here, both become BLOB.
        ''' </summary>
        [Integer]
        SmallInteger
        VariableCharacter
        Text
        [DateTime]
        [Boolean]
        Real
        Binary
        Image
    End Enum

    Public Enum KeyType
        None
        Unique
        Primary
        PrimaryKey
    End Enum

    ''' <summary>
    ''' Base of every statement: renders its SQLite text, adding each value to the parameter list.
    ''' </summary>
    Public MustInherit Class SQLStatement
        Friend MustOverride Function SQL(ByVal objParameters As List(Of Object)) As String

        ''' <summary>
        ''' Quotes a table, field or index name, so that keywords such as Index or Primary can be names.
        ''' </summary>
        Friend Shared Function QuoteName(ByVal strName As String) As String
            Return """" & strName.Replace("""", """""") & """"
        End Function

        ''' <summary>
        ''' Adds the value to the parameter list and returns the parameter's name for the text.
        ''' </summary>
        Friend Shared Function Parameter(ByVal objParameters As List(Of Object), ByVal objValue As Object) As String
            objParameters.Add(objValue)
            Return "@p" & (objParameters.Count - 1)
        End Function

        ''' <summary>
        ''' Renders " WHERE ..." for the conditions, or nothing when there are none.
        ''' </summary>
        Friend Shared Function WhereClause(ByVal objWhere As SQLConditions, ByVal objParameters As List(Of Object)) As String
            If objWhere Is Nothing OrElse objWhere.Count = 0 Then Return String.Empty
            Return " WHERE " & objWhere.SQL(objParameters)
        End Function
    End Class

    ''' <summary>
    ''' One field name with its value.
    ''' </summary>
    Public Class SQLFieldValue
        Private pstrName As String
        Private pobjValue As Object

        Public Sub New(ByVal strName As String, ByVal objValue As Object)
            pstrName = strName
            pobjValue = objValue
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return pstrName
            End Get
        End Property

        Public Property Value() As Object
            Get
                Return pobjValue
            End Get
            Set(ByVal objValue As Object)
                pobjValue = objValue
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Field values in the order added, found by name without regard to case.
    ''' </summary>
    Public Class SQLFieldValues
        Implements IEnumerable(Of SQLFieldValue)

        Private pobjList As New List(Of SQLFieldValue)

        Public Sub Add(ByVal objFieldValue As SQLFieldValue)
            pobjList.Add(objFieldValue)
        End Sub

        Public Function Add(ByVal strName As String, ByVal objValue As Object) As SQLFieldValue
            Dim objFieldValue As New SQLFieldValue(strName, objValue)
            pobjList.Add(objFieldValue)
            Return objFieldValue
        End Function

        ''' <summary>
        ''' Throws when no field has the name.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal strName As String) As SQLFieldValue
            Get
                Dim objFieldValue As SQLFieldValue = Find(strName)
                If objFieldValue Is Nothing Then Throw New ArgumentException("Field '" & strName & "' does not exist")
                Return objFieldValue
            End Get
        End Property

        Public Function Exists(ByVal strName As String) As Boolean
            Return Find(strName) IsNot Nothing
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return pobjList.Count
            End Get
        End Property

        Private Function Find(ByVal strName As String) As SQLFieldValue
            For Each objFieldValue As SQLFieldValue In pobjList
                If String.Equals(objFieldValue.Name, strName, StringComparison.OrdinalIgnoreCase) Then Return objFieldValue
            Next
            Return Nothing
        End Function

        Public Function GetEnumerator() As IEnumerator(Of SQLFieldValue) Implements IEnumerable(Of SQLFieldValue).GetEnumerator
            Return pobjList.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return pobjList.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' Conditions joined by AND. Comparing EqualTo with Nothing tests for NULL.
    ''' </summary>
    Public Class SQLConditions
        Private pobjList As New List(Of Object())

        Public Sub Add(ByVal strFieldName As String, ByVal eCompare As ComparisonOperator, ByVal objValue As Object)
            pobjList.Add(New Object() {strFieldName, eCompare, objValue})
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return pobjList.Count
            End Get
        End Property

        ''' <summary>
        ''' Adds every condition of another list to this one.
        ''' </summary>
        Friend Sub AddRange(ByVal objConditions As SQLConditions)
            If objConditions IsNot Nothing Then pobjList.AddRange(objConditions.pobjList)
        End Sub

        Friend Function SQL(ByVal objParameters As List(Of Object)) As String
            Dim astrConditions As New List(Of String)
            For Each aobjCondition As Object() In pobjList
                Dim strField As String = SQLStatement.QuoteName(CStr(aobjCondition(0)))
                Dim objValue As Object = aobjCondition(2)
                If CType(aobjCondition(1), ComparisonOperator) = ComparisonOperator.Like Then
                    astrConditions.Add(strField & " LIKE " & SQLStatement.Parameter(objParameters, objValue))
                ElseIf objValue Is Nothing OrElse TypeOf objValue Is DBNull Then
                    astrConditions.Add(strField & " IS NULL")
                Else
                    astrConditions.Add(strField & " = " & SQLStatement.Parameter(objParameters, objValue))
                End If
            Next
            Return String.Join(" AND ", astrConditions)
        End Function
    End Class

#Region "Tables"
    ''' <summary>
    ''' One column of a table to create or alter.
    ''' </summary>
    Public Class SQLTableField
        Public Name As String
        Public DataType As DataType
        Public Size As Integer
        Public AutoIncrements As Boolean
        Public KeyType As KeyType = KeyType.None

        ''' <summary>
        ''' The column definition. Text columns compare and sort without regard to case, as Access does; an
        ''' auto-incrementing column becomes SQLite's integer primary key, whatever key type it was given.
        ''' </summary>
        Friend Function SQL() As String
            Dim strSQL As String = SQLStatement.QuoteName(Name) & " "

            If AutoIncrements Then Return strSQL & "INTEGER PRIMARY KEY AUTOINCREMENT"

            Select Case DataType
                Case DataType.Integer
                    strSQL &= "INTEGER"
                Case DataType.SmallInteger
                    strSQL &= "SMALLINT"
                Case DataType.VariableCharacter
                    strSQL &= "VARCHAR(" & Size & ") COLLATE NOCASE"
                Case DataType.Text
                    strSQL &= "TEXT COLLATE NOCASE"
                Case DataType.DateTime
                    strSQL &= "DATETIME"
                Case DataType.Boolean
                    strSQL &= "BIT"
                Case DataType.Real
                    strSQL &= "REAL"
                Case Else
                    strSQL &= "BLOB"
            End Select

            Select Case KeyType
                Case KeyType.Unique
                    strSQL &= " UNIQUE"
                Case KeyType.Primary, KeyType.PrimaryKey
                    strSQL &= " PRIMARY KEY"
            End Select

            Return strSQL
        End Function
    End Class

    Public Class SQLTableFields
        Implements IEnumerable(Of SQLTableField)

        Private pobjList As New List(Of SQLTableField)

        Public Function Add(ByVal strName As String, ByVal eDataType As DataType, Optional ByVal intSize As Integer = 0) As SQLTableField
            Dim objField As New SQLTableField
            objField.Name = strName
            objField.DataType = eDataType
            objField.Size = intSize
            pobjList.Add(objField)
            Return objField
        End Function

        Public Function GetEnumerator() As IEnumerator(Of SQLTableField) Implements IEnumerable(Of SQLTableField).GetEnumerator
            Return pobjList.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return pobjList.GetEnumerator()
        End Function
    End Class

    Public Class SQLCreateTable
        Inherits SQLStatement

        Public Name As String
        Public ReadOnly Fields As New SQLTableFields

        Friend Overrides Function SQL(ByVal objParameters As List(Of Object)) As String
            Dim astrFields As New List(Of String)
            For Each objField As SQLTableField In Fields
                astrFields.Add(objField.SQL())
            Next
            Return "CREATE TABLE " & QuoteName(Name) & " (" & String.Join(", ", astrFields) & ")"
        End Function
    End Class

    ''' <summary>
    ''' Adds the fields to an existing table, one ALTER TABLE statement per field.
    ''' </summary>
    Public Class SQLAlterTable
        Inherits SQLStatement

        Public Name As String
        Public ReadOnly Fields As New SQLTableFields

        Friend Overrides Function SQL(ByVal objParameters As List(Of Object)) As String
            Dim astrStatements As New List(Of String)
            For Each objField As SQLTableField In Fields
                astrStatements.Add("ALTER TABLE " & QuoteName(Name) & " ADD COLUMN " & objField.SQL())
            Next
            Return String.Join("; ", astrStatements)
        End Function
    End Class

    Public Class SQLCreateIndex
        Inherits SQLStatement

        Public Name As String
        Public TableName As String
        Public ReadOnly Fields As New List(Of String)

        Friend Overrides Function SQL(ByVal objParameters As List(Of Object)) As String
            Return "CREATE INDEX " & QuoteName(Name) & " ON " & QuoteName(TableName) & " (" & _
                String.Join(", ", Fields.ConvertAll(AddressOf QuoteName)) & ")"
        End Function
    End Class

    ''' <summary>
    ''' Reads a row (the table's name) when the table exists and none otherwise. Names match without regard to case.
    ''' </summary>
    Public Class SQLTableExists
        Inherits SQLStatement

        Public Name As String

        Public Sub New(ByVal strTableName As String)
            Name = strTableName
        End Sub

        Friend Overrides Function SQL(ByVal objParameters As List(Of Object)) As String
            Return "SELECT name FROM sqlite_master WHERE type = 'table' AND name = " & Parameter(objParameters, Name) & " COLLATE NOCASE"
        End Function
    End Class
#End Region

#Region "Select"
    Public Class SQLSelectTable
        Public Name As String

        Public Sub New(ByVal strName As String)
            Name = strName
        End Sub
    End Class

    ''' <summary>
    ''' The tables read; the first is the primary table, and Joins (when set) joins others to it.
    ''' </summary>
    Public Class SQLSelectTables
        Implements IEnumerable(Of SQLSelectTable)

        Private pobjList As New List(Of SQLSelectTable)
        Public Joins As SQLSelectTableJoins

        Public Function Add(ByVal strName As String) As SQLSelectTable
            Dim objTable As New SQLSelectTable(strName)
            pobjList.Add(objTable)
            Return objTable
        End Function

        ''' <summary>
        ''' The first table added.
        ''' </summary>
        Friend ReadOnly Property Primary() As SQLSelectTable
            Get
                Return pobjList(0)
            End Get
        End Property

        Friend Function SQL() As String
            Dim strSQL As String = SQLStatement.QuoteName(pobjList(0).Name)
            If Joins IsNot Nothing AndAlso Joins.Count > 0 Then
                strSQL &= Joins.SQL()
            Else
                For intIndex As Integer = 1 To pobjList.Count - 1
                    strSQL &= ", " & SQLStatement.QuoteName(pobjList(intIndex).Name)
                Next
            End If
            Return strSQL
        End Function

        Public Function GetEnumerator() As IEnumerator(Of SQLSelectTable) Implements IEnumerable(Of SQLSelectTable).GetEnumerator
            Return pobjList.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return pobjList.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' Inner joins, each on one field of the left table equal to one field of the right table.
    ''' </summary>
    Public Class SQLSelectTableJoins
        Private pobjList As New List(Of Object())

        ''' <summary>
        ''' Add takes no join type, and SQL below renders every join as INNER JOIN. The library's
        ''' table joins each carry a join type that can also be a left, right or full outer join,
        ''' which this stub cannot express.
        ''' </summary>
        Public Sub Add(ByVal objLeftTable As SQLSelectTable, ByVal strLeftField As String, ByVal objRightTable As SQLSelectTable, ByVal strRightField As String)
            pobjList.Add(New Object() {objLeftTable, strLeftField, objRightTable, strRightField})
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return pobjList.Count
            End Get
        End Property

        Friend Function SQL() As String
            Dim strSQL As String = String.Empty
            For Each aobjJoin As Object() In pobjList
                Dim strLeft As String = SQLStatement.QuoteName(DirectCast(aobjJoin(0), SQLSelectTable).Name)
                Dim strRight As String = SQLStatement.QuoteName(DirectCast(aobjJoin(2), SQLSelectTable).Name)
                strSQL &= " INNER JOIN " & strRight & " ON " & strLeft & "." & SQLStatement.QuoteName(CStr(aobjJoin(1))) & _
                    " = " & strRight & "." & SQLStatement.QuoteName(CStr(aobjJoin(3)))
            Next
            Return strSQL
        End Function
    End Class

    Public Class SQLSelectOrderByFields
        Private pobjList As New List(Of String)

        Public Sub Add(ByVal strFieldName As String, Optional ByVal bDescending As Boolean = False)
            pobjList.Add(SQLStatement.QuoteName(strFieldName) & If(bDescending, " DESC", String.Empty))
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return pobjList.Count
            End Get
        End Property

        Friend Function SQL() As String
            Return String.Join(", ", pobjList)
        End Function
    End Class

    ''' <summary>
    ''' Reads the given fields (all fields of the primary table when none are given) from the tables.
    ''' </summary>
    Public Class SQLSelect
        Inherits SQLStatement

        Public ReadOnly Fields As New List(Of String)
        Public ReadOnly Tables As New SQLSelectTables
        Public Where As New SQLConditions
        Public OrderBy As New SQLSelectOrderByFields

        Friend Overrides Function SQL(ByVal objParameters As List(Of Object)) As String
            Dim strFields As String
            If Fields.Count > 0 Then
                strFields = String.Join(", ", Fields.ConvertAll(AddressOf QuoteName))
            Else
                strFields = QuoteName(Tables.Primary.Name) & ".*"
            End If

            Dim strSQL As String = "SELECT " & strFields & " FROM " & Tables.SQL() & WhereClause(Where, objParameters)
            If OrderBy IsNot Nothing AndAlso OrderBy.Count > 0 Then strSQL &= " ORDER BY " & OrderBy.SQL()
            Return strSQL
        End Function
    End Class
#End Region

#Region "Changes"
    Public Class SQLInsert
        Inherits SQLStatement

        Public TableName As String
        Public ReadOnly Fields As New SQLFieldValues

        Friend Overrides Function SQL(ByVal objParameters As List(Of Object)) As String
            If Fields.Count = 0 Then Return "INSERT INTO " & QuoteName(TableName) & " DEFAULT VALUES"

            Dim astrNames As New List(Of String)
            Dim astrValues As New List(Of String)
            For Each objField As SQLFieldValue In Fields
                astrNames.Add(QuoteName(objField.Name))
                astrValues.Add(Parameter(objParameters, objField.Value))
            Next
            Return "INSERT INTO " & QuoteName(TableName) & " (" & String.Join(", ", astrNames) & ") VALUES (" & String.Join(", ", astrValues) & ")"
        End Function
    End Class

    Public Class SQLUpdate
        Inherits SQLStatement

        Public TableName As String
        Public ReadOnly Fields As New SQLFieldValues
        Public Where As New SQLConditions

        Friend Overrides Function SQL(ByVal objParameters As List(Of Object)) As String
            Dim astrSets As New List(Of String)
            For Each objField As SQLFieldValue In Fields
                astrSets.Add(QuoteName(objField.Name) & " = " & Parameter(objParameters, objField.Value))
            Next
            Return "UPDATE " & QuoteName(TableName) & " SET " & String.Join(", ", astrSets) & WhereClause(Where, objParameters)
        End Function
    End Class

    Public Class SQLDelete
        Inherits SQLStatement

        Public TableName As String
        Public Where As New SQLConditions

        Friend Overrides Function SQL(ByVal objParameters As List(Of Object)) As String
            Return "DELETE FROM " & QuoteName(TableName) & WhereClause(Where, objParameters)
        End Function
    End Class
#End Region

End Namespace
