' Holds an abstract, ordered list that pairs values of a structure type, usually an enum, with
' display text. A subclass calls Add in its constructor for each value. Each item records the
' position it was added at. Items can be found by value, by position or by a description that
' ignores case, and Exists checks for a value or a description. Lookups scan the list in order and
' return the first match. Enumeration yields items in the order they were added.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections.Generic
Namespace Generic
    ''' <summary>
    ''' The Structure constraint allows any value type, not only enums.
    ''' </summary>
    Friend MustInherit Class EnumDescriptions(Of T As Structure)
        Implements IEnumerable(Of EnumDescriptions(Of T).ItemClass(Of T))

#Region "Declarations"
        Private pobjItems As List(Of EnumDescriptions(Of T).ItemClass(Of T))
#End Region 'Declarations

#Region "Constructors And Destructors"
        Protected Sub New()
            pobjItems = New List(Of EnumDescriptions(Of T).ItemClass(Of T))()
        End Sub
#End Region 'Constructors And Destructors

#Region "Methods"
        Protected Sub Add(ByVal eEnumValue As T, ByVal strDescription As String)
            ' The ordinal is Count before the add, so the first item gets 0 and each ordinal
            ' equals its list position, since nothing is ever removed. Duplicates are not
            ' rejected, and lookups only ever reach the first of them.
            pobjItems.Add(New EnumDescriptions(Of T).ItemClass(Of T)(eEnumValue, pobjItems.Count, strDescription))
        End Sub
#End Region 'Methods

#Region "Properties"
        Public ReadOnly Property Count() As Integer
            Get
                Return pobjItems.Count
            End Get
        End Property
#End Region 'Properties

#Region "Indexers"
        Default Public ReadOnly Property Item(ByVal eEnum As T) As EnumDescriptions(Of T).ItemClass(Of T)
            Get
                ' For an unknown value OrdinalIndex returns -1, and indexing the list with -1
                ' throws ArgumentOutOfRangeException; check Exists first.
                Return pobjItems(OrdinalIndex(eEnum))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As EnumDescriptions(Of T).ItemClass(Of T)
            Get
                Return pobjItems(intIndex)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal strDescription As String) As EnumDescriptions(Of T).ItemClass(Of T)
            Get
                ' Same failure as the value lookup when no description matches.
                Return pobjItems(OrdinalByDescription(strDescription))
            End Get
        End Property

        Public ReadOnly Property Exists(ByVal strDescription As String) As Boolean
            Get
                Return Not (OrdinalByDescription(strDescription) = -1)
            End Get
        End Property

        Public ReadOnly Property Exists(ByVal eEnum As T) As Boolean
            Get
                Return Not (OrdinalIndex(eEnum) = -1)
            End Get
        End Property

        Private Function OrdinalIndex(ByVal eEnum As T) As Integer
            Dim intIndex As Integer
            For intIndex = 0 To Me.Count - 1
                ' Equals compares the boxed values, so equal enum members match even though they
                ' are separate instances.
                If pobjItems(intIndex).Enum.Equals(eEnum) Then
                    Return intIndex
                End If
            Next
            Return -1
        End Function

        Private Function OrdinalByDescription(ByVal strDescription As String) As Integer
            Dim intIndex As Integer
            For intIndex = 0 To Me.Count - 1
                ' The comparison ignores case and uses the current culture, so "north" finds an
                ' item described as "North".
                If String.Compare(pobjItems(intIndex).Description, strDescription, True) = 0 Then
                    Return intIndex
                End If
            Next
            Return -1
        End Function
#End Region 'Indexers

#Region "Nested Classes"
        ''' <summary>
        ''' TEnum is a separate type parameter, but this class only ever creates it with T.
        ''' </summary>
        Friend Class ItemClass(Of TEnum)

            Private peEnumValue As TEnum
            Private pintOrdinalPosition As Integer
            Private pstrDescription As String

            Friend Sub New(ByVal eEnumValue As TEnum, ByVal intOrdinalPosition As Integer, ByVal strDescription As String)
                peEnumValue = eEnumValue
                pintOrdinalPosition = intOrdinalPosition
                pstrDescription = strDescription
            End Sub

            ''' <summary>
            ''' The position given at Add time, which is also the item's index in the list.
            ''' </summary>
            Public ReadOnly Property Index() As Integer
                Get
                    Return pintOrdinalPosition
                End Get
            End Property

            Public ReadOnly Property Description() As String
                Get
                    Return pstrDescription
                End Get
            End Property

            Public ReadOnly Property [Enum]() As TEnum
                Get
                    Return peEnumValue
                End Get
            End Property
        End Class
#End Region 'Nested Classes

        '***************************************
        '** IEnumerable Interface Definitions **
        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Both enumerators come straight from the list, so items come back in Add order.
            Return pobjItems.GetEnumerator
        End Function 'GetEnumerator

        Private Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of EnumDescriptions(Of T).ItemClass(Of T)) Implements System.Collections.Generic.IEnumerable(Of EnumDescriptions(Of T).ItemClass(Of T)).GetEnumerator
            Return pobjItems.GetEnumerator
        End Function
        '** End IEnumerable Interface Definitions **
        '*****************************************

    End Class 'EnumDescriptions

End Namespace
