' Stands in for Crystal Reports (CrystalDecisions.Windows.Forms.CrystalReportViewer): instead of a
' laid-out report it shows the report's data plainly in a grid, one row per record, every column
' as it is (picture columns as pictures).
Imports CrystalDecisions.CrystalReports.Engine

Namespace Windows.Forms

  ''' <summary>
  ''' Shows the first table of its ReportSource's data set in a read-only grid, one row per record.
  ''' </summary>
  Public Class CrystalReportViewer
    Inherits UserControl

    Private pobjGrid As DataGridView
    Private pobjReportSource As Object
    Private pintActiveViewIndex As Integer
    Private pbDisplayGroupTree As Boolean
    Private pbShowGroupTreeButton As Boolean
    Private pbShowRefreshButton As Boolean
    Private pstrSelectionFormula As String = String.Empty
    Private pstrViewTimeSelectionFormula As String = String.Empty

    Public Sub New()
      pobjGrid = New DataGridView
      With pobjGrid
        .Dock = DockStyle.Fill
        .ReadOnly = True
        .AllowUserToAddRows = False
        .AllowUserToDeleteRows = False
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
      End With
      Me.Controls.Add(pobjGrid)
    End Sub

    ''' <summary>
    ''' The report to show; a ReportDocument's data set is shown in the grid.
    ''' </summary>
    Public Property ReportSource() As Object
      Get
        Return pobjReportSource
      End Get
      Set(ByVal Value As Object)
        Dim objDataSet As DataSet = Nothing

        pobjReportSource = Value
        If TypeOf Value Is ReportDocument Then
          objDataSet = DirectCast(Value, ReportDocument).DataSource
        End If

        pobjGrid.Rows.Clear()
        pobjGrid.Columns.Clear()
        If objDataSet IsNot Nothing AndAlso objDataSet.Tables.Count > 0 Then
          TableShow(objDataSet.Tables(0))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Fills the grid with the table's columns and rows; a Byte() column holds an encoded picture
    ''' and is shown as that picture.
    ''' </summary>
    Private Sub TableShow(ByVal objTable As DataTable)
      Dim intIndex As Integer

      For Each objColumn As DataColumn In objTable.Columns
        If objColumn.DataType Is GetType(Byte()) Then
          pobjGrid.Columns.Add(New DataGridViewImageColumn With {.Name = objColumn.ColumnName, .HeaderText = objColumn.ColumnName})
        Else
          pobjGrid.Columns.Add(objColumn.ColumnName, objColumn.ColumnName)
        End If
      Next

      For Each objRow As DataRow In objTable.Rows
        Dim objValues(objTable.Columns.Count - 1) As Object
        Dim intHeight As Integer = pobjGrid.RowTemplate.Height
        For intIndex = 0 To objTable.Columns.Count - 1
          If TypeOf objRow(intIndex) Is Byte() Then
            objValues(intIndex) = Image.FromStream(New IO.MemoryStream(DirectCast(objRow(intIndex), Byte())))
            intHeight = Math.Max(intHeight, DirectCast(objValues(intIndex), Image).Height + 4)
          Else
            objValues(intIndex) = objRow(intIndex)
          End If
        Next
        ' Each row is as tall as its tallest picture.
        pobjGrid.Rows(pobjGrid.Rows.Add(objValues)).Height = intHeight
      Next
    End Sub

    Public Property ActiveViewIndex() As Integer
      Get
        Return pintActiveViewIndex
      End Get
      Set(ByVal Value As Integer)
        pintActiveViewIndex = Value
      End Set
    End Property

    Public Property DisplayGroupTree() As Boolean
      Get
        Return pbDisplayGroupTree
      End Get
      Set(ByVal Value As Boolean)
        pbDisplayGroupTree = Value
      End Set
    End Property

    Public Property ShowGroupTreeButton() As Boolean
      Get
        Return pbShowGroupTreeButton
      End Get
      Set(ByVal Value As Boolean)
        pbShowGroupTreeButton = Value
      End Set
    End Property

    Public Property ShowRefreshButton() As Boolean
      Get
        Return pbShowRefreshButton
      End Get
      Set(ByVal Value As Boolean)
        pbShowRefreshButton = Value
      End Set
    End Property

    Public Property SelectionFormula() As String
      Get
        Return pstrSelectionFormula
      End Get
      Set(ByVal Value As String)
        pstrSelectionFormula = Value
      End Set
    End Property

    Public Property ViewTimeSelectionFormula() As String
      Get
        Return pstrViewTimeSelectionFormula
      End Get
      Set(ByVal Value As String)
        pstrViewTimeSelectionFormula = Value
      End Set
    End Property

  End Class

End Namespace
