' Stands in for the DatabaseObjects library and the Access engine (see the README): the attributes that map
' classes to tables and members to fields.

''' <summary>
''' Maps a field or property, private ones included, to the named database field.
''' </summary>
<AttributeUsage(AttributeTargets.Field Or AttributeTargets.Property)>
Public Class FieldMappingAttribute
    Inherits Attribute

    Public ReadOnly FieldName As String

    Public Sub New(ByVal strFieldName As String)
        FieldName = strFieldName
    End Sub
End Class

''' <summary>
''' Marks a field or property whose object's own FieldMapping members are stored with this object's row.
''' </summary>
<AttributeUsage(AttributeTargets.Field Or AttributeTargets.Property)>
Public Class FieldMappingObjectHookAttribute
    Inherits Attribute
End Class

''' <summary>
''' The table a collection's objects are stored in.
''' </summary>
<AttributeUsage(AttributeTargets.Class, Inherited:=True)>
Public Class TableAttribute
    Inherits Attribute

    Public ReadOnly Name As String

    Public Sub New(ByVal strName As String)
        Name = strName
    End Sub
End Class

''' <summary>
''' The field that tells a collection's objects apart, and whether the database assigns its value.
''' </summary>
<AttributeUsage(AttributeTargets.Class, Inherited:=True)>
Public Class DistinctFieldAttribute
    Inherits Attribute

    Public ReadOnly Name As String
    Public ReadOnly AutoIncrements As Boolean

    Public Sub New(ByVal strName As String, Optional ByVal bAutoIncrements As Boolean = False)
        Name = strName
        AutoIncrements = bAutoIncrements
    End Sub
End Class

''' <summary>
''' The field a collection's objects are found by with ObjectByKey, ObjectExists and Item.
''' </summary>
<AttributeUsage(AttributeTargets.Class, Inherited:=True)>
Public Class KeyFieldAttribute
    Inherits Attribute

    Public ReadOnly Name As String

    Public Sub New(ByVal strName As String)
        Name = strName
    End Sub
End Class

''' <summary>
''' The field a collection's objects are enumerated and searched in order of.
''' </summary>
<AttributeUsage(AttributeTargets.Class, Inherited:=True)>
Public Class OrderByFieldAttribute
    Inherits Attribute

    Public ReadOnly Name As String

    Public Sub New(ByVal strName As String)
        Name = strName
    End Sub
End Class
