Class GarteRelDetails
    Public Const Name As String = "Skyline Systems"
    Public Const Address As String = "P.O. Box 100 Sampletown SA 5000"
    Public Const MobilePhone As String = "0400 000 000"
    Public Const FaxNumber As String = "08 0000 0000"
    Public Const EmailAddress As String = "info@skylinesystems.example"
    Public Const WebsiteAddress As String = "www.skylinesystems.example"
    Public Const SoftwareAuthors As String = "Jane and John Doe"
    Public Const Copyright As String = "Copyright © " & "" & " 1992 - 2015" & "   " & Name
End Class
