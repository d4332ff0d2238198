' One contact row mapped to the Contact table through field attributes. Each property is bound to
' its column by FieldMapping, and the owning Contacts collection supplies the table and the
' ContactID key.
Imports DatabaseObjects

Public Class Contact
    Inherits DatabaseObjectUsingAttributes

    Private pstrName As String
    Private pstrPhoneNumber As String
    Private pstrFaxNumber As String
    Private pstrMobilePhoneNumber As String

    Friend Sub New(ByVal objParent As Contacts)
        MyBase.New(objParent)
    End Sub

    ''' <summary>
    ''' True only when all four fields are empty. VB's string = treats Nothing as empty, so a new
    ''' contact whose fields were never set also counts as null. And evaluates every comparison.
    ''' </summary>
    Public ReadOnly Property IsNull() As Boolean
        Get
            Return pstrName = String.Empty And pstrPhoneNumber = String.Empty _
                     And pstrFaxNumber = String.Empty And pstrMobilePhoneNumber = String.Empty
        End Get
    End Property

    <FieldMapping("Name")> _
    Public Property Name() As String
        Get
            Return pstrName
        End Get
        Set(ByVal Value As String)
            pstrName = Value
        End Set
    End Property

    <FieldMapping("PhoneNumber")> _
    Public Property PhoneNumber() As String
        Get
            Return pstrPhoneNumber
        End Get
        Set(ByVal Value As String)
            pstrPhoneNumber = Value
        End Set
    End Property

    <FieldMapping("FaxNumber")> _
    Public Property FaxNumber() As String
        Get
            Return pstrFaxNumber
        End Get
        Set(ByVal Value As String)
            pstrFaxNumber = Value
        End Set
    End Property

    <FieldMapping("MobilePhoneNumber")> Public Property MobilePhoneNumber() As String
        Get
            Return pstrMobilePhoneNumber
        End Get
        Set(ByVal Value As String)
            pstrMobilePhoneNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' The row's distinct field value, which Contacts declares as the auto-incremented ContactID.
    ''' </summary>
    Friend ReadOnly Property ID() As Integer
        Get
            Return DistinctValue
        End Get
    End Property


    ''' <summary>
    ''' Forwards to the base save for this contact's row.
    ''' </summary>
    Public Overloads Sub Save()
        MyBase.Save()
    End Sub

End Class
