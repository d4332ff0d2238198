' Stands in for the DatabaseObjects library and the Access engine (see the README): the typed collections
' and the reference from one object to another.
Imports DatabaseObjects.SQL

Namespace Generic

    ''' <summary>
    ''' An attribute-mapped collection of objects of type T.
    ''' </summary>
    Public MustInherit Class DatabaseObjectsUsingAttributes(Of T As IDatabaseObject)
        Inherits Global.DatabaseObjects.DatabaseObjectsUsingAttributes

        Protected Sub New(ByVal objDatabase As Global.DatabaseObjects.Database)
            MyBase.New(objDatabase)
        End Sub

        Protected Sub New(ByVal objParent As Global.DatabaseObjects.DatabaseObject)
            MyBase.New(objParent)
        End Sub

        ''' <summary>
        ''' A new, unsaved object of this collection.
        ''' </summary>
        Protected MustOverride Function ItemInstance_() As T

        Protected NotOverridable Overrides Function ItemInstance() As IDatabaseObject
            Return ItemInstance_()
        End Function

        Protected Shadows Function [Object](ByVal objDistinctValue As Object) As T
            Return DirectCast(MyBase.Object(objDistinctValue), T)
        End Function

        Protected Shadows Function ObjectByKey(ByVal objKey As Object) As T
            Return DirectCast(MyBase.ObjectByKey(objKey), T)
        End Function

        Protected Shadows Function ObjectsSearch(ByVal objConditions As SQLConditions) As List(Of T)
            Return MyBase.ObjectsSearch(objConditions).ConvertAll(Function(objObject) DirectCast(objObject, T))
        End Function

        ''' <summary>
        ''' Every saved object, in OrderBy order.
        ''' </summary>
        Friend Function AllObjects() As List(Of T)
            Return ObjectsSearch(Nothing)
        End Function
    End Class

    ''' <summary>
    ''' A collection of objects of type T whose table and fields are given by overrides, enumerated in OrderBy order.
    ''' </summary>
    Public MustInherit Class DatabaseObjectsEnumerable(Of T As IDatabaseObject)
        Inherits Global.DatabaseObjects.DatabaseObjects
        Implements IEnumerable(Of T)

        Protected Sub New(ByVal objDatabase As Global.DatabaseObjects.Database)
            MyBase.New(objDatabase)
        End Sub

        Protected Sub New(ByVal objParent As Global.DatabaseObjects.DatabaseObject)
            MyBase.New(objParent)
        End Sub

        ''' <summary>
        ''' A new, unsaved object of this collection.
        ''' </summary>
        Protected MustOverride Function ItemInstance_() As T

        Protected NotOverridable Overrides Function ItemInstance() As IDatabaseObject
            Return ItemInstance_()
        End Function

        Protected Shadows Function [Object](ByVal objDistinctValue As Object) As T
            Return DirectCast(MyBase.Object(objDistinctValue), T)
        End Function

        Protected Shadows Function ObjectsSearch(ByVal objConditions As SQLConditions) As List(Of T)
            Return MyBase.ObjectsSearch(objConditions).ConvertAll(Function(objObject) DirectCast(objObject, T))
        End Function

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return ObjectsSearch(Nothing).GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' An attribute-mapped collection of objects of type T found by their key field, enumerated in OrderBy order.
    ''' </summary>
    Public MustInherit Class DatabaseObjectsListKeyedUsingAttributes(Of T As IDatabaseObject, TKey)
        Inherits DatabaseObjectsUsingAttributes(Of T)
        Implements IEnumerable(Of T)

        Protected Sub New(ByVal objDatabase As Global.DatabaseObjects.Database)
            MyBase.New(objDatabase)
        End Sub

        Protected Sub New(ByVal objParent As Global.DatabaseObjects.DatabaseObject)
            MyBase.New(objParent)
        End Sub

        ''' <summary>
        ''' The saved object with the key; throws when there is none.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal objKey As TKey) As T
            Get
                Return ObjectByKey(objKey)
            End Get
        End Property

        Public Function Exists(ByVal objKey As TKey) As Boolean
            Return ObjectExists(objKey)
        End Function

        ''' <summary>
        ''' A new object, not saved until its Save is called.
        ''' </summary>
        Public Function Add() As T
            Return ItemInstance_()
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return ObjectsCount()
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return AllObjects().GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' A reference to an object of a collection: the mapped field stores the object's distinct value, and
    ''' the object is loaded from the collection on first use.
    ''' </summary>
    Public Class ObjectReference(Of T As IDatabaseObject)
        Implements IObjectReference

        Private pobjCollection As Global.DatabaseObjects.DatabaseObjects
        Private pobjObject As T
        Private pobjDistinctValue As Object

        Public Sub New(ByVal objCollection As Global.DatabaseObjects.DatabaseObjects)
            pobjCollection = objCollection
        End Sub

        Public Property [Object]() As T
            Get
                If pobjObject Is Nothing AndAlso pobjDistinctValue IsNot Nothing Then
                    pobjObject = DirectCast(pobjCollection.GetObject(pobjDistinctValue), T)
                End If
                Return pobjObject
            End Get
            Set(ByVal objValue As T)
                pobjObject = objValue
                pobjDistinctValue = Nothing
            End Set
        End Property

        ''' <summary>
        ''' True when no object is referenced, loaded or not.
        ''' </summary>
        Public ReadOnly Property ObjectIsNothing() As Boolean
            Get
                Return pobjObject Is Nothing AndAlso pobjDistinctValue Is Nothing
            End Get
        End Property

        Private Property ReferenceDistinctValue() As Object Implements IObjectReference.ReferenceDistinctValue
            Get
                If pobjObject IsNot Nothing Then Return pobjObject.DistinctValue
                Return pobjDistinctValue
            End Get
            Set(ByVal objValue As Object)
                pobjObject = Nothing
                pobjDistinctValue = objValue
            End Set
        End Property
    End Class

End Namespace
