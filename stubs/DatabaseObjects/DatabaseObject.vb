' Stands in for the DatabaseObjects library and the Access engine (see the README): the objects stored as
' rows, and the reflection that maps their members to fields.
Imports System.Reflection
Imports DatabaseObjects.SQL

''' <summary>
''' What a collection needs of the objects it loads and saves.
''' </summary>
Public Interface IDatabaseObject
    Property DistinctValue() As Object
    Property IsSaved() As Boolean
    Sub LoadFields(ByVal objFields As SQLFieldValues)
    Function SaveFields() As SQLFieldValues
End Interface

''' <summary>
''' One row of its parent collection's table. Save inserts a new row or updates the saved one.
''' </summary>
Public MustInherit Class DatabaseObject
    Implements IDatabaseObject

    Private pobjParentCollection As DatabaseObjects
    Private pobjDistinctValue As Object
    Private pbIsSaved As Boolean

    Protected Sub New(ByVal objParentCollection As DatabaseObjects)
        pobjParentCollection = objParentCollection
    End Sub

#Region "Properties"
    ''' <summary>
    ''' The value of the distinct field: assigned by the database on the first Save when it auto-increments.
    ''' </summary>
    Public Property DistinctValue() As Object Implements IDatabaseObject.DistinctValue
        Get
            Return pobjDistinctValue
        End Get
        Set(ByVal objValue As Object)
            pobjDistinctValue = objValue
        End Set
    End Property

    ''' <summary>
    ''' True once the object has been saved or loaded from the database, until it is deleted.
    ''' </summary>
    Public Property IsSaved() As Boolean Implements IDatabaseObject.IsSaved
        Get
            Return pbIsSaved
        End Get
        Set(ByVal bValue As Boolean)
            pbIsSaved = bValue
        End Set
    End Property

    Public ReadOnly Property ParentCollection() As DatabaseObjects
        Get
            Return pobjParentCollection
        End Get
    End Property

    Public ReadOnly Property ParentDatabase() As Database
        Get
            Return pobjParentCollection.ParentDatabase
        End Get
    End Property
#End Region

#Region "Loading and saving"
    ''' <summary>
    ''' Sets the object's members from the row's field values.
    ''' </summary>
    Protected MustOverride Sub LoadFields(ByVal objFields As SQLFieldValues)

    ''' <summary>
    ''' Returns the field values to store in the object's row.
    ''' </summary>
    Protected MustOverride Function SaveFields() As SQLFieldValues

    Private Sub IDatabaseObject_LoadFields(ByVal objFields As SQLFieldValues) Implements IDatabaseObject.LoadFields
        LoadFields(objFields)
    End Sub

    Private Function IDatabaseObject_SaveFields() As SQLFieldValues Implements IDatabaseObject.SaveFields
        Return SaveFields()
    End Function

    ''' <summary>
    ''' Inserts the row (taking the database's value for an auto-incrementing distinct field, or storing
    ''' DistinctValue otherwise), or updates the row already saved.
    ''' </summary>
    Protected Sub Save()
        Dim objFields As SQLFieldValues = SaveFields()
        Dim strDistinctFieldName As String = pobjParentCollection.GetDistinctFieldName()

        If pbIsSaved Then
            Dim objUpdate As New SQLUpdate
            objUpdate.TableName = pobjParentCollection.GetTableName()
            For Each objField As SQLFieldValue In objFields
                objUpdate.Fields.Add(objField)
            Next
            objUpdate.Where.Add(strDistinctFieldName, ComparisonOperator.EqualTo, pobjDistinctValue)
            If objUpdate.Fields.Count > 0 Then ParentDatabase.Connection.ExecuteNonQuery(objUpdate)
        Else
            Dim objInsert As New SQLInsert
            objInsert.TableName = pobjParentCollection.GetTableName()
            For Each objField As SQLFieldValue In objFields
                objInsert.Fields.Add(objField)
            Next
            If pobjParentCollection.GetDistinctFieldAutoIncrements() Then
                pobjDistinctValue = ParentDatabase.ExecuteInsert(objInsert)
            Else
                objInsert.Fields.Add(strDistinctFieldName, pobjDistinctValue)
                ParentDatabase.Connection.ExecuteNonQuery(objInsert)
            End If
            pbIsSaved = True
        End If
    End Sub
#End Region

#Region "Equality"
    ''' <summary>
    ''' True for the same object, or for two saved objects of the same table with the same distinct value.
    ''' </summary>
    Public Shared Operator =(ByVal objObject1 As DatabaseObject, ByVal objObject2 As DatabaseObject) As Boolean
        If objObject1 Is objObject2 Then Return True
        If objObject1 Is Nothing OrElse objObject2 Is Nothing Then Return False
        If Not (objObject1.pbIsSaved AndAlso objObject2.pbIsSaved) Then Return False

        Return String.Equals(objObject1.pobjParentCollection.GetTableName(), objObject2.pobjParentCollection.GetTableName(), StringComparison.OrdinalIgnoreCase) AndAlso _
            Object.Equals(objObject1.pobjDistinctValue, objObject2.pobjDistinctValue)
    End Operator

    Public Shared Operator <>(ByVal objObject1 As DatabaseObject, ByVal objObject2 As DatabaseObject) As Boolean
        Return Not objObject1 = objObject2
    End Operator
#End Region

End Class

''' <summary>
''' A DatabaseObject whose fields are its members marked FieldMapping and FieldMappingObjectHook.
''' </summary>
Public MustInherit Class DatabaseObjectUsingAttributes
    Inherits DatabaseObject

    Protected Sub New(ByVal objParentCollection As DatabaseObjects)
        MyBase.New(objParentCollection)
    End Sub

    Protected Overrides Sub LoadFields(ByVal objFields As SQLFieldValues)
        FieldMapper.Load(Me, objFields)
    End Sub

    Protected Overrides Function SaveFields() As SQLFieldValues
        Dim objFields As New SQLFieldValues
        FieldMapper.Save(Me, objFields)
        Return objFields
    End Function
End Class

''' <summary>
''' What the field mapping needs of an ObjectReference: the referenced object's distinct value.
''' </summary>
Friend Interface IObjectReference
    Property ReferenceDistinctValue() As Object
End Interface

''' <summary>
''' Reads and writes an object's mapped members by reflection: fields and properties of every class in its
''' hierarchy, private ones included.
''' </summary>
Friend Module FieldMapper
    Private Const pcBindingFlags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly

    ''' <summary>
    ''' The object's members that carry FieldMapping or FieldMappingObjectHook.
    ''' </summary>
    Private Function MappedMembers(ByVal objType As Type) As List(Of MemberInfo)
        Dim objMembers As New List(Of MemberInfo)
        While objType IsNot Nothing AndAlso objType IsNot GetType(Object)
            For Each objMember As MemberInfo In objType.GetMembers(pcBindingFlags)
                If (TypeOf objMember Is FieldInfo OrElse TypeOf objMember Is PropertyInfo) AndAlso _
                    (objMember.IsDefined(GetType(FieldMappingAttribute), False) OrElse objMember.IsDefined(GetType(FieldMappingObjectHookAttribute), False)) Then
                    objMembers.Add(objMember)
                End If
            Next
            objType = objType.BaseType
        End While
        Return objMembers
    End Function

    Private Function GetValue(ByVal objMember As MemberInfo, ByVal objObject As Object) As Object
        If TypeOf objMember Is FieldInfo Then Return DirectCast(objMember, FieldInfo).GetValue(objObject)
        Return DirectCast(objMember, PropertyInfo).GetValue(objObject, Nothing)
    End Function

    Private Function MemberType(ByVal objMember As MemberInfo) As Type
        If TypeOf objMember Is FieldInfo Then Return DirectCast(objMember, FieldInfo).FieldType
        Return DirectCast(objMember, PropertyInfo).PropertyType
    End Function

    Private Sub SetValue(ByVal objMember As MemberInfo, ByVal objObject As Object, ByVal objValue As Object)
        If TypeOf objMember Is FieldInfo Then
            DirectCast(objMember, FieldInfo).SetValue(objObject, objValue)
        Else
            DirectCast(objMember, PropertyInfo).SetValue(objObject, objValue, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Adds a field value for each mapped member; an ObjectReference stores its object's distinct value.
    ''' </summary>
    Friend Sub Save(ByVal objObject As Object, ByVal objFields As SQLFieldValues)
        For Each objMember As MemberInfo In MappedMembers(objObject.GetType())
            Dim objValue As Object = GetValue(objMember, objObject)
            If objMember.IsDefined(GetType(FieldMappingObjectHookAttribute), False) Then
                If objValue IsNot Nothing Then Save(objValue, objFields)
            Else
                If TypeOf objValue Is IObjectReference Then objValue = DirectCast(objValue, IObjectReference).ReferenceDistinctValue
                objFields.Add(DirectCast(objMember.GetCustomAttributes(GetType(FieldMappingAttribute), False)(0), FieldMappingAttribute).FieldName, objValue)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets each mapped member from its field, converting the value to the member's type.
    ''' </summary>
    Friend Sub Load(ByVal objObject As Object, ByVal objFields As SQLFieldValues)
        For Each objMember As MemberInfo In MappedMembers(objObject.GetType())
            If objMember.IsDefined(GetType(FieldMappingObjectHookAttribute), False) Then
                Dim objHooked As Object = GetValue(objMember, objObject)
                If objHooked IsNot Nothing Then Load(objHooked, objFields)
            Else
                Dim objValue As Object = objFields(DirectCast(objMember.GetCustomAttributes(GetType(FieldMappingAttribute), False)(0), FieldMappingAttribute).FieldName).Value
                If GetType(IObjectReference).IsAssignableFrom(MemberType(objMember)) Then
                    DirectCast(GetValue(objMember, objObject), IObjectReference).ReferenceDistinctValue = objValue
                Else
                    SetValue(objMember, objObject, ConvertValue(objValue, MemberType(objMember)))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Converts a value read from SQLite to the given type; NULL gives the type's default.
    ''' </summary>
    Friend Function ConvertValue(ByVal objValue As Object, ByVal objType As Type) As Object
        If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then
            If objType.IsValueType Then Return Activator.CreateInstance(objType)
            Return Nothing
        End If
        If objType.IsInstanceOfType(objValue) Then Return objValue
        If objType.IsEnum Then Return [Enum].ToObject(objType, Convert.ToInt64(objValue))
        If objType Is GetType(Boolean) AndAlso TypeOf objValue Is String Then Return CBool(objValue)
        If objType Is GetType(Date) AndAlso TypeOf objValue Is String Then Return Date.Parse(CStr(objValue), Globalization.CultureInfo.InvariantCulture)
        Return Convert.ChangeType(objValue, objType, Globalization.CultureInfo.InvariantCulture)
    End Function
End Module
