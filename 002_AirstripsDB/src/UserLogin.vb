Imports DatabaseObjects

''' <summary>
''' Holds Information on a User Login.  ComputerName and DateTime can be kept in a
''' collection. (UserLogins Object).
''' </summary>
''' <remarks></remarks>
Public Class UserLogin
    Inherits DatabaseObjectUsingAttributes

    <FieldMapping("ComputerName")> Private pstrComputerName As String
    <FieldMapping("DateTime")> Private pdtDateTime As Date

    Friend Sub New(ByVal objParent As UserLogins)
        MyBase.New(objParent)
    End Sub

    Public ReadOnly Property ComputerName() As String
        Get
            Return pstrComputerName
        End Get
    End Property
    Public ReadOnly Property [DateTime]() As Date
        Get
            Return pdtDateTime
        End Get
    End Property

    Friend Shadows Sub Save()
        Dim dtNow As Date = Date.Now
        dtNow = dtNow.AddMilliseconds(-dtNow.Millisecond) 'round off to the nearest second.

        pdtDateTime = dtNow
        pstrComputerName = System.Net.Dns.GetHostName
        MyBase.Save()
    End Sub
End Class
