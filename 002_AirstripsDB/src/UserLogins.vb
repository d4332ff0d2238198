Imports DatabaseObjects
Imports DatabaseObjects.SQL

''' <summary>
''' Contains a list of laLogin instances in this folder.
''' Determine the ETP of this Laptop/Pocket PC
''' Determined via the LoginID.  2 Logins cannot have the same LoginID field.
''' </summary>
''' <remarks></remarks>
Public Class UserLogins
    Inherits DatabaseObjects.Generic.DatabaseObjectsEnumerable(Of UserLogin)

    ''' <summary>
    ''' The login created by this instance's Add; Remove deletes only this one and leaves other rows
    ''' alone.
    ''' </summary>
    Dim pobjCurrentLogin As UserLogin

#Region "Public Interface"
    Friend Sub New(ByVal objDatabaseBase As DatabaseBase)
        MyBase.New(objDatabaseBase.Database)
        ' The table is created on first use, before the delete below runs against it.
        If Not objDatabaseBase.TableExists(TableName) Then CreateTable(objDatabaseBase.Database)

        'delete other logins from this PC.  Leave other pocket computers alone.
        Dim objDelete As New SQLDelete
        objDelete.TableName = TableName()
        objDelete.Where.Add("ComputerName", ComparisonOperator.EqualTo, System.Net.Dns.GetHostName)
        MyBase.ParentDatabase.Connection.ExecuteNonQueryWithConnect(objDelete)
    End Sub

    ''' <summary>
    ''' LoginID is an auto-increment primary key filled by the database, and ComputerName holds up
    ''' to 255 characters.
    ''' </summary>
    Private Sub CreateTable(ByVal objDatabase As Database)
        Dim objCreateTable As New SQLCreateTable

        With objCreateTable
            .Name = TableName()

            Dim objLoginID As SQLTableField
            objLoginID = .Fields.Add("LoginID", DataType.[Integer])
            objLoginID.AutoIncrements = True
            objLoginID.KeyType = KeyType.PrimaryKey

            .Fields.Add("ComputerName", DataType.VariableCharacter, 255)
            .Fields.Add("DateTime", DataType.DateTime)
        End With

        objDatabase.Connection.ExecuteNonQueryWithConnect(objCreateTable)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return ObjectsCount()
        End Get
    End Property
    ''' <summary>
    ''' Saved at once, so the row exists straight away; calling Add again replaces the remembered
    ''' login, and Remove then leaves the earlier row untouched.
    ''' </summary>
    Public Function Add() As UserLogin
        pobjCurrentLogin = New UserLogin(Me)
        pobjCurrentLogin.Save()
        Return pobjCurrentLogin
    End Function
    Public Sub Remove()
        ' Does nothing when Add was never called or the login was already removed.
        If pobjCurrentLogin IsNot Nothing Then
            ObjectDelete(pobjCurrentLogin)
            pobjCurrentLogin = Nothing
        End If
    End Sub

#End Region

#Region "Enumerator Specific"
    ''' <summary>
    ''' LoginID is the distinct field and the database assigns it, matching the auto-increment
    ''' column in CreateTable.
    ''' </summary>
    Protected Overrides Function DistinctFieldAutoIncrements() As Boolean
        Return True
    End Function
    Protected Overloads Overrides Function DistinctFieldName() As String
        Return "LoginID"
    End Function
    Protected Overloads Overrides Function KeyFieldName() As String
        ' No separate key field; rows are told apart by LoginID alone.
        Return String.Empty
    End Function
    ''' <summary>
    ''' With Subset and TableJoins also returning Nothing, Count and enumeration cover rows from
    ''' every computer, in no set order.
    ''' </summary>
    Protected Overrides Function OrderBy() As SQLSelectOrderByFields
        Return Nothing
    End Function
    Protected Overrides Function Subset() As SQLConditions
        Return Nothing
    End Function
    Protected Overrides Function TableJoins(ByVal objPrimaryTable As SQL.SQLSelectTable, ByVal objTables As SQLSelectTables) As SQLSelectTableJoins
        Return Nothing
    End Function
    Protected Overrides Function TableName() As String
        Return "UserLogins"
    End Function
    ''' <summary>
    ''' Blank item the library fills when loading rows, bound to this collection like the ones Add
    ''' creates.
    ''' </summary>
    Protected Overrides Function ItemInstance_() As UserLogin
        Return New UserLogin(Me)
    End Function
#End Region

End Class
