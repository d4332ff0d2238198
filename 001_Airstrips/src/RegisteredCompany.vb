''' <summary>
''' Holds the registered owner's name and serial number as compile-time constants.
''' </summary>
Class RegisteredCompany

  Public Const Name As String = ""
  Public Const SerialNumber As String = ""

End Class
