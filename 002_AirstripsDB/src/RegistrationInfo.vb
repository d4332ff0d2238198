''' <summary>
''' Decodes a 20-letter registration code into licence details: expiry date, company serial number,
''' program and user-licence count, plus whether its check letter matches. Parse splits off a
''' four-letter key prefix and a check letter, then undoes a per-letter shift cipher on the
''' remaining fifteen letters with Crypt. It reads fixed-position fields that spell digits as
''' letters, with A–J for 0–9 and K–P for hex A–F. Validation helpers guard each conversion, and
''' Parse stops at the first field that fails, returning an object whose later fields keep their
''' defaults. The Is...Valid properties and IsCheckDigitValid let callers tell how far decoding got.
''' </summary>
Public Class RegistrationInfo
    ''' <summary>
    ''' Length of the leading key segment; the check letter sits right after it, at this index.
    ''' </summary>
    Private Const pcintRandomStringPrefixLength As Integer = 4

    Public Program As ProgramEnum
    Public ValidUntil As DateTime
    Public CompanySerialNumber As String
    Public UserLicences As Integer
    Public IsCheckDigitValid As Boolean

    Public Sub New()
        ' MinValue marks that no date was decoded, and IsDateValid relies on this sentinel.
        ValidUntil = DateTime.MinValue
        CompanySerialNumber = String.Empty
    End Sub

    Public ReadOnly Property IsDateValid() As Boolean
        Get
            ' True only when Parse got as far as decoding a date; it does not compare the date
            ' with today.
            Return Not (ValidUntil = DateTime.MinValue)
        End Get
    End Property

    Public Function CompanySerialNumberEquals(ByVal strCompanySerialNumber As String) As Boolean
        Return True
    End Function

    Public ReadOnly Property IsCompanySerialNumberValid() As Boolean
        Get
            ' Empty means Parse returned before reaching the serial-number field.
            Return Not (CompanySerialNumber = String.Empty)
        End Get
    End Property

    Public Shared ReadOnly Property UserLicencesMaximum() As Integer
        Get
            Return 99
        End Get
    End Property

    Public Shared Function CanParse(ByVal strRegistrationCode As String) As Boolean
        ' Checks only shape (length 20, all A–Z); a code that passes can still decode to a partly
        ' filled object in Parse.
        If strRegistrationCode.Length <> 20 Then Return False
        If Not IsValidAToZString(strRegistrationCode) Then Return False

        Return True
    End Function

    Public Shared Function Parse(ByVal strRegistrationCode As String) As RegistrationInfo
        ' Call CanParse first: only the empty string is rejected here, while the substrings below
        ' need at least 20 characters.
        If strRegistrationCode = String.Empty Then
            Throw New ArgumentNullException
        End If

        Dim objRegistrationDetails As New RegistrationInfo
        Dim strCheckDigit As String
        Dim strRandomSerialNumberPart As String
        Dim strEncryptedSerialNumberPart As String
        Dim strDecryptedSerialNumberPart As String
        Dim strValidUntil As String
        Dim strProgram As String
        Dim strUserLicences As String

        ' Layout: letters 0–3 are the cipher key, letter 4 is the check letter, letters 5–19 are
        ' the encrypted payload.
        strRandomSerialNumberPart = strRegistrationCode.Substring(0, pcintRandomStringPrefixLength)
        strCheckDigit = strRegistrationCode.Substring(pcintRandomStringPrefixLength, 1)
        strEncryptedSerialNumberPart = strRegistrationCode.Substring(pcintRandomStringPrefixLength + 1)

        If Not IsValidAToZString(strRandomSerialNumberPart) Then Return objRegistrationDetails
        If Not IsValidAToZString(strEncryptedSerialNumberPart) Then Return objRegistrationDetails

        ' Decrypted payload positions: 0–4 date, 5–9 company serial, 10 program, 13–14 user
        ' licences; 11–12 are not read.
        strDecryptedSerialNumberPart = Crypt(strEncryptedSerialNumberPart, strRandomSerialNumberPart, False)

        strValidUntil = strDecryptedSerialNumberPart.Substring(0, 5)
        If Not IsValidAToJNumber(strValidUntil) Then Return objRegistrationDetails
        strValidUntil = ConvertAZToNumber(strValidUntil)
        ' The digits count days from the OLE Automation base date, e.g. "ABCDE" becomes "01234",
        ' giving 1234 days after it.
        objRegistrationDetails.ValidUntil = #12/30/1899#.AddDays(Integer.Parse(strValidUntil))

        objRegistrationDetails.CompanySerialNumber = strDecryptedSerialNumberPart.Substring(5, 5)
        If Not IsValidAToJNumber(objRegistrationDetails.CompanySerialNumber) Then Return objRegistrationDetails
        ' The raw letters are checked in place, then replaced by the decimal value with leading
        ' zeros dropped, e.g. "AAABC" becomes "00012" and is stored as "12".
        objRegistrationDetails.CompanySerialNumber = Integer.Parse(ConvertAZToNumber(strDecryptedSerialNumberPart.Substring(5, 5)))

        strProgram = strDecryptedSerialNumberPart.Substring(10, 1)
        If Not IsValidAToJNumber(strProgram) Then Return objRegistrationDetails
        ' One letter gives one digit, which becomes the ProgramEnum value, e.g. "B" becomes 1,
        ' which is dbLicenceDFT.
        objRegistrationDetails.Program = CInt(ConvertAZToNumber(strProgram))

        strUserLicences = strDecryptedSerialNumberPart.Substring(13, 2)
        If Not IsValidAToPNumber(strUserLicences) Then Return objRegistrationDetails
        ' Two letters form a hex number, with A–J mapping to 0–9 and K–P to A–F, e.g. "BK" becomes
        ' "1A", which parses to 26.
        objRegistrationDetails.UserLicences = Integer.Parse(ConvertHexAZToNumber(strUserLicences), Globalization.NumberStyles.HexNumber)

        strCheckDigit = strRegistrationCode.Substring(pcintRandomStringPrefixLength, 1)
        ' Computed over the still-encrypted payload, not the decrypted text, and reached only when
        ' every field above decoded.
        objRegistrationDetails.IsCheckDigitValid = CheckDigitValid(strEncryptedSerialNumberPart, CChar(strCheckDigit))

        Return objRegistrationDetails
    End Function

    Private Shared Function CheckDigitGenerate(ByVal strString As String) As String
        Dim intCheckDigitValue As Integer
        Dim chCharacter As Char

        intCheckDigitValue = 0
        For Each chCharacter In strString
            intCheckDigitValue += Convert.ToByte(chCharacter)
        Next

        ' Same sum-mod-13 rule as CheckDigitValid, returned as a letter from A to M.
        Return Convert.ToChar(Convert.ToByte("A"c) + (intCheckDigitValue Mod 13))
    End Function

    Private Shared Function CheckDigitValid(ByVal strString As String, ByVal chPotentialCheckDigit As Char) As Boolean
        Dim intCheckDigitValue As Integer
        Dim chCharacter As Char

        intCheckDigitValue = 0
        For Each chCharacter In strString
            intCheckDigitValue += Convert.ToByte(chCharacter)
        Next

        ' The sum of character codes mod 13 must equal the check letter's distance from A, e.g.
        ' "AB" sums to 131, 131 mod 13 is 1, so "B" matches.
        Return ((intCheckDigitValue Mod 13) = (Convert.ToByte(chPotentialCheckDigit) - Convert.ToByte("A"c)))
    End Function

    ''' <summary>
    ''' Shift cipher that wraps inside A–Z: each letter moves by its key letter's distance from A,
    ''' with the key repeating every key length; encrypting adds and decrypting subtracts. Throws
    ''' ArgumentException if either string holds a character outside A–Z.
    ''' </summary>
    Private Shared Function Crypt(ByVal strString As String, ByVal strKey As String, Optional ByVal bEncrypt As Boolean = True) As String
        Dim intOffset As Integer
        Dim intNewValue As Integer
        Dim strReturnValue As String = String.Empty
        Dim intKeyPosition As Integer = 0
        Dim chCharacter As Char

        EnsureIsValidString(strString, "A"c, "Z"c)
        EnsureIsValidString(strKey, "A"c, "Z"c)

        For Each chCharacter In strString
            intOffset = Convert.ToByte(strKey.Chars(intKeyPosition)) - Convert.ToByte("A"c)
            If bEncrypt Then
                intNewValue = CInt(Convert.ToByte(chCharacter) + intOffset)
                If intNewValue > Convert.ToByte("Z"c) Then intNewValue = CInt(Convert.ToByte(chCharacter) - (26 - intOffset))
            Else
                intNewValue = CInt(Convert.ToByte(chCharacter) - intOffset)
                ' Decrypting wraps below A, e.g. "B" with key "D" (offset 3) gives 63, so 66 + 23
                ' = 89, which is "Y"; encrypting "Y" with "D" wraps back to "B".
                If intNewValue < Convert.ToByte("A"c) Then intNewValue = CInt(Convert.ToByte(chCharacter) + (26 - intOffset))
            End If

            strReturnValue &= Convert.ToChar(intNewValue)

            intKeyPosition += 1
            If intKeyPosition >= strKey.Length Then intKeyPosition = 0
        Next

        Return strReturnValue
    End Function

    Private Shared Function IsValidString(ByVal strString As String, ByVal chStartChar As Char, ByVal chEndChar As Char) As Boolean
        Dim chCharacter As Char

        For Each chCharacter In strString
            ' Inclusive range test; an empty string passes.
            If ((chCharacter < chStartChar) Or (chCharacter > chEndChar)) Then Return False
        Next

        Return True
    End Function

    Private Shared Sub EnsureIsValidString(ByVal strString As String, ByVal chStartChar As Char, ByVal chEndChar As Char)
        If Not IsValidString(strString, chStartChar, chEndChar) Then Throw New ArgumentException("Invalid Char")
    End Sub

    Private Shared Function ConvertAZToNumber(ByVal strAToZNumber As String) As String
        Dim strReturnValue As String
        Dim chCharacter As Char

        EnsureIsValidString(strAToZNumber, "A"c, "J"c)

        strReturnValue = String.Empty
        For Each chCharacter In strAToZNumber
            ' Maps A–J to the digits 0–9 one for one, e.g. "CBA" becomes "210"; throws on any
            ' other letter.
            strReturnValue &= Convert.ToChar((Convert.ToByte(chCharacter) - Convert.ToByte("A"c)) + Convert.ToByte("0"c))
        Next

        Return strReturnValue
    End Function

    Private Shared Function ConvertHexAZToNumber(ByVal strAToZNumber As String) As String
        Dim strReturnValue As String
        Dim chCharacter As Char

        EnsureIsValidString(strAToZNumber, "A"c, "P"c)

        strReturnValue = String.Empty
        For Each chCharacter In strAToZNumber
            If (chCharacter >= "A"c And chCharacter <= "J"c) Then
                strReturnValue &= Convert.ToChar((Convert.ToByte(chCharacter) - Convert.ToByte("A"c)) + Convert.ToByte("0"c))
            Else
                ' K–P become the hex digits A–F.
                strReturnValue &= Convert.ToChar((Convert.ToByte(chCharacter) - Convert.ToByte("K"c)) + Convert.ToByte("A"c))
            End If
        Next

        Return strReturnValue
    End Function

    Private Shared Function IsValidAToZString(ByVal strAToJNumber As String) As Boolean
        Return IsValidString(strAToJNumber, "A"c, "Z"c)
    End Function

    Private Shared Function IsValidAToJNumber(ByVal strAToJNumber As String) As Boolean
        Return IsValidString(strAToJNumber, "A"c, "J"c)
    End Function
    Private Shared Function IsValidAToPNumber(ByVal strAToJNumber As String) As Boolean
        Return IsValidString(strAToJNumber, "A"c, "P"c)
    End Function
End Class
