''' <summary>
''' Program codes decoded from a registration code's single program digit, numbered from 1.
''' </summary>
Public Enum ProgramEnum
    dbLicenceDFT = 1
    dbLicenceQuote
    dbLicenceAirstrips
End Enum
