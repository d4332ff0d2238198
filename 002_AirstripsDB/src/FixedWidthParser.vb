Imports System.Reflection

''' <summary>
''' Reads a text file of fixed-width records, one record a line, into objects of T. Each field of T
''' marked FixedWidthASCIIString takes the next Width characters, in the order the fields are
''' declared, trimmed of their padding.
''' </summary>
Public MustInherit Class FixedWidthParser(Of T)

    Private pstrPath As String
    Private pintRecordLength As Integer
    Private pintHeaderLinesToSkip As Integer = 0

    Protected Sub New(ByVal strPath As String, ByVal intRecordLength As Integer)
        pstrPath = strPath
        pintRecordLength = intRecordLength
    End Sub

    ''' <summary>
    ''' Lines at the start of the file that are not records.
    ''' </summary>
    Protected Property HeaderLinesToSkip() As Integer
        Get
            Return pintHeaderLinesToSkip
        End Get
        Set(ByVal intValue As Integer)
            pintHeaderLinesToSkip = intValue
        End Set
    End Property

    ''' <summary>
    ''' A new, empty object for the next record.
    ''' </summary>
    Protected MustOverride Function ObjectToLoad() As T

    ''' <summary>
    ''' Reads the file and returns one object per record line after the header lines. A line
    ''' shorter than the record length is read as if padded with spaces.
    ''' </summary>
    Public Function Parse() As List(Of T)
        Dim objRecords As New List(Of T)
        Dim objFields As New List(Of FieldInfo)
        Dim strLines() As String = System.IO.File.ReadAllLines(pstrPath, System.Text.Encoding.ASCII)

        ' Metadata tokens follow declaration order, which GetFields does not promise.
        For Each objField As FieldInfo In GetType(T).GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If objField.IsDefined(GetType(FixedWidthASCIIStringAttribute), False) Then objFields.Add(objField)
        Next
        objFields.Sort(Function(objField1 As FieldInfo, objField2 As FieldInfo) objField1.MetadataToken.CompareTo(objField2.MetadataToken))

        For intLine As Integer = pintHeaderLinesToSkip To strLines.Length - 1
            Dim strRecord As String = strLines(intLine).PadRight(pintRecordLength)
            Dim objRecord As T = ObjectToLoad()
            Dim intPosition As Integer = 0

            For Each objField As FieldInfo In objFields
                Dim intWidth As Integer = CType(objField.GetCustomAttributes(GetType(FixedWidthASCIIStringAttribute), False)(0), FixedWidthASCIIStringAttribute).Width
                objField.SetValue(objRecord, strRecord.Substring(intPosition, intWidth).Trim())
                intPosition += intWidth
            Next
            objRecords.Add(objRecord)
        Next

        Return objRecords
    End Function

End Class
