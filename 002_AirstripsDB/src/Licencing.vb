''' <summary>
''' Licence for the airstrips program, backed by the Options table. The registration code is read
''' from and written to Options. The registered company name and serial come from Options when a
''' value is stored there, and otherwise fall back to the values passed at construction. The base is
''' given the program's licence id and the construction-time serial, and RegistrationCodeIsValid
''' checks codes against that same id. Example: with no stored RegisteredCompanyName,
''' RegisteredCompanyName returns the name given to the constructor.
''' </summary>
Public Class Licencing
    Inherits LicencingBase

    Private pobjOptions As Options
    Private pstrDefaultCompanyName As String
    Private pstrDefaultCompanySerialNumber As String

    Friend Sub New(ByVal objOptions As Options, ByVal strCompanyName As String, _
                   ByVal strCompanySerialNumber As String)
        MyBase.New(ProgramEnum.dbLicenceAirstrips, strCompanySerialNumber)
        pstrDefaultCompanyName = strCompanyName
        pstrDefaultCompanySerialNumber = strCompanySerialNumber
        pobjOptions = objOptions
    End Sub

    Public ReadOnly Property RegisteredCompanyName() As String
        Get
            Dim strRegisteredCompanyName As String = pobjOptions.RegisteredCompanyName
            If strRegisteredCompanyName = String.Empty Then
                Return pstrDefaultCompanyName
            Else
                Return strRegisteredCompanyName
            End If
        End Get
    End Property

    Public ReadOnly Property RegisteredCompanySerial() As String
        Get
            Dim strRegisteredSerialNumber As String = pobjOptions.RegisteredCompanySerial
            If strRegisteredSerialNumber = String.Empty Then
                Return pstrDefaultCompanySerialNumber
            Else
                Return strRegisteredSerialNumber
            End If
        End Get
    End Property

    Public Overrides Function RegistrationCodeIsValid(ByVal strRegistrationCode As String) As Boolean
        Return IsRegistrationCodeValid(ProgramEnum.dbLicenceAirstrips, strRegistrationCode)
    End Function

    Protected Overrides Property RegistrationCode() As String
        Get
            Return pobjOptions.RegistrationCode
        End Get
        Set(ByVal Value As String)
            pobjOptions.RegistrationCode = Value
        End Set
    End Property
End Class
