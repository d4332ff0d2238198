' Collection over the Contact table that creates, loads, fetches and deletes Contact objects for
' the database.
Imports DatabaseObjects
Imports DatabaseObjects.Generic

''' <summary>
''' The True flag marks ContactID as auto-incremented.
''' </summary>
<TableAttribute("Contact"), DistinctFieldAttribute("ContactID", True)>
Friend Class Contacts
    Inherits DatabaseObjectsUsingAttributes(Of Contact)

    Friend Sub New(ByVal objDatabase As DatabaseObjects.Database)
        MyBase.New(objDatabase)
    End Sub

    ''' <summary>
    ''' Returns a new, unsaved contact; it becomes a row only when Save is called.
    ''' </summary>
    Friend Function Add() As Contact
        Return New Contact(Me)
    End Function

    Friend Sub Delete(ByVal objContact As Contact)
        ObjectDelete(objContact)
    End Sub

    Default Friend ReadOnly Property ItemByID(ByVal intID As Integer) As Contact
        Get
            Return [Object](intID)
        End Get
    End Property

    ''' <summary>
    ''' Supplies blank Contact objects for the base class to fill.
    ''' </summary>
    Protected Overrides Function ItemInstance_() As Contact
        Return New Contact(Me)
    End Function
End Class
