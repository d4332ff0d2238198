''' <summary>
''' Marks a field that FixedWidthParser fills from the next intWidth characters of a record.
''' </summary>
<AttributeUsage(AttributeTargets.Field)> _
Public Class FixedWidthASCIIStringAttribute
    Inherits Attribute

    Private pintWidth As Integer

    Public Sub New(ByVal intWidth As Integer)
        pintWidth = intWidth
    End Sub

    ''' <summary>
    ''' Number of characters the field takes in a record.
    ''' </summary>
    Public ReadOnly Property Width() As Integer
        Get
            Return pintWidth
        End Get
    End Property
End Class
