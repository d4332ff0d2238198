''' <summary>
''' Settings store over the Options table, plus the fixed field sizes the schema uses. The MaxLength
''' constants set the widths of VariableCharacter columns in AirstripsDatabase. AirstripRunwaysMax
''' sets how many AirstripRunwayID columns the Airstrip table gets. Named values are read and
''' written as strings through the base indexer. DatabaseVersion parses its stored text and returns
''' 0 when parsing throws, such as for non-numeric text, which makes the schema update treat the
''' database as new. It writes the number back as text. RegistrationCode is read-write, while the
''' registered company name and serial are read-only here.
''' </summary>
Public Class Options
    Inherits OptionsBase

    Public Const AirstripNameMaxLength As Integer = 50
    Public Const AirstripCategoryMaxLength As Integer = 20
    Public Const AirstripAbbreviationMaxLength As Integer = 4
    Public Const AirstripWorldAeronauticalChartNameMaxLength As Integer = 20
    Public Const AirstripWorldAeronauticalChartNumberMaxLength As Integer = 4
    Public Const AirstripStateOrTerritoryMaxLength As Integer = 5
    Public Const AirstripLastInspectionByMaxLength As Integer = 30
    Public Const AirstripWindsockMaxLength As Integer = 50
    Public Const AirstripMarkersMaxLength As Integer = 50
    Public Const AirstripLightingMaxLength As Integer = 50
    Public Const AirstripFuelMaxLength As Integer = 50
    Public Const AirstripRunwaysMax As Integer = 2
    Public Const AirstripRunwaySlopeMaxLength As Integer = 35
    Public Const AirstripRunwaySurfaceMaxLength As Integer = 20
    Public Const AirstripReferenceTrackMaxLength As Integer = 18
    Public Const ContactNameMaxLength As Integer = 30
    Public Const ContactPhoneNumberMaxLength As Integer = 15
    Public Const ContactFaxNumberMaxLength As Integer = 15
    Public Const ContactMobilePhoneNumberMaxLength As Integer = 15

    Friend Shared OptionsTableName As String = "Options"
    Friend Sub New(ByVal objDatabase As DatabaseBase)
        MyBase.New(OptionsTableName, objDatabase)
    End Sub

    Friend Property RegistrationCode() As String
        Get
            Return Me("RegistrationCode")
        End Get
        Set(ByVal Value As String)
            Me("RegistrationCode") = Value
        End Set
    End Property

    Friend Property DatabaseVersion() As Integer
        Get
            Try
                Return Integer.Parse(Me("DatabaseVersion"))
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Integer)
            Me("DatabaseVersion") = CStr(Value)
        End Set
    End Property

    Friend ReadOnly Property RegisteredCompanyName() As String
        Get
            Return Me("RegisteredCompanyName")
        End Get
    End Property

    Friend ReadOnly Property RegisteredCompanySerial() As String
        Get
            Return Me("RegisteredCompanySerial")
        End Get
    End Property

End Class
