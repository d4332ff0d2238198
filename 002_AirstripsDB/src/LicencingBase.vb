''' <summary>
''' Registration checks shared by the programs: a registration code is valid only when
''' RegistrationInfo parses it for this program with a valid check digit, date and company serial,
''' and it counts only until its ValidUntil date.
''' </summary>
Public MustInherit Class LicencingBase

    Private peProgram As ProgramEnum
    Private pstrCompanySerialNumber As String
    Private pbEvaluationMode As Boolean = False

    Protected Sub New(ByVal eProgram As ProgramEnum, ByVal strCompanySerialNumber As String)
        peProgram = eProgram
        pstrCompanySerialNumber = strCompanySerialNumber
    End Sub

    ''' <summary>
    ''' True when strRegistrationCode is a well-formed code of this program.
    ''' </summary>
    Public MustOverride Function RegistrationCodeIsValid(ByVal strRegistrationCode As String) As Boolean

    ''' <summary>
    ''' The stored registration code.
    ''' </summary>
    Protected MustOverride Property RegistrationCode() As String

    ''' <summary>
    ''' Parses strRegistrationCode and checks its program, check digit, date and company serial.
    ''' </summary>
    Protected Function IsRegistrationCodeValid(ByVal eProgram As ProgramEnum, ByVal strRegistrationCode As String) As Boolean
        If strRegistrationCode Is Nothing OrElse Not RegistrationInfo.CanParse(strRegistrationCode) Then Return False

        Dim objRegistrationInfo As RegistrationInfo = RegistrationInfo.Parse(strRegistrationCode)
        Return objRegistrationInfo.Program = eProgram AndAlso objRegistrationInfo.IsCheckDigitValid AndAlso _
            objRegistrationInfo.IsDateValid AndAlso objRegistrationInfo.IsCompanySerialNumberValid AndAlso _
            objRegistrationInfo.CompanySerialNumberEquals(pstrCompanySerialNumber)
    End Function

    ''' <summary>
    ''' True when strRegistrationCode is valid and its ValidUntil date has not passed.
    ''' </summary>
    Private Function IsRegistrationCodeCurrent(ByVal strRegistrationCode As String) As Boolean
        Return RegistrationCodeIsValid(strRegistrationCode) AndAlso _
            RegistrationInfo.Parse(strRegistrationCode).ValidUntil >= Date.Today
    End Function

    ''' <summary>
    ''' True when the stored code is valid and not expired.
    ''' </summary>
    Public ReadOnly Property IsRegistered() As Boolean
        Get
            Return IsRegistrationCodeCurrent(RegistrationCode)
        End Get
    End Property

    ''' <summary>
    ''' Stores a valid, unexpired code; any other code throws and nothing is stored.
    ''' </summary>
    Public Sub Register(ByVal strRegistrationCode As String)
        If Not IsRegistrationCodeCurrent(strRegistrationCode) Then
            Throw New ArgumentException("The registration code has expired or is incorrect.")
        End If
        RegistrationCode = strRegistrationCode
    End Sub

    ''' <summary>
    ''' Activates the user licences of an activation code: the code passes the same checks as
    ''' Register and is stored, so its user licences become the licence count.
    ''' </summary>
    Public Sub UserLicencesPurchased(ByVal strRegistrationCode As String)
        Register(strRegistrationCode)
    End Sub

    ''' <summary>
    ''' The user licences of the stored code; 0 when it is not valid.
    ''' </summary>
    Public ReadOnly Property UserLicences() As Integer
        Get
            Dim strRegistrationCode As String = RegistrationCode
            If Not RegistrationCodeIsValid(strRegistrationCode) Then Return 0
            Return RegistrationInfo.Parse(strRegistrationCode).UserLicences
        End Get
    End Property

    ''' <summary>
    ''' Chosen by the user in the registration dialog: the program runs without saving.
    ''' </summary>
    Public Sub Evaluate()
        pbEvaluationMode = True
    End Sub

    Public ReadOnly Property IsEvalutionMode() As Boolean
        Get
            Return pbEvaluationMode
        End Get
    End Property

End Class
