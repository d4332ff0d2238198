' Stands in for Crystal Reports (CrystalDecisions.CrystalReports.Engine): a report here only carries
' its title, its sections and the data set given to it, which the stand-in viewer shows plainly.
Imports System.ComponentModel

Namespace CrystalReports.Engine

  ''' <summary>
  ''' A report: its summary (title), its definition (sections) and the data it is bound to.
  ''' </summary>
  Public Class ReportDocument
    Inherits Component

    Private pobjSummaryInfo As New SummaryInfo
    Private pobjReportDefinition As New ReportDefinition
    Private pobjDataSource As DataSet

    ''' <summary>
    ''' Holds the report's title.
    ''' </summary>
    Public ReadOnly Property SummaryInfo() As SummaryInfo
      Get
        Return pobjSummaryInfo
      End Get
    End Property

    ''' <summary>
    ''' Holds the report's sections.
    ''' </summary>
    Public ReadOnly Property ReportDefinition() As ReportDefinition
      Get
        Return pobjReportDefinition
      End Get
    End Property

    ''' <summary>
    ''' Binds the report to the data set; the viewer shows its tables.
    ''' </summary>
    Public Sub SetDataSource(ByVal objDataSet As DataSet)
      pobjDataSource = objDataSet
    End Sub

    ''' <summary>
    ''' The data set last given to SetDataSource, or Nothing.
    ''' </summary>
    Friend ReadOnly Property DataSource() As DataSet
      Get
        Return pobjDataSource
      End Get
    End Property

  End Class

  ''' <summary>
  ''' A report kept as an embedded resource, named by the overriding class.
  ''' </summary>
  Public Class ReportClass
    Inherits ReportDocument

    Private pstrResourceName As String
    Private pstrFullResourceName As String
    Private pbNewGenerator As Boolean

    Public Overridable Property ResourceName() As String
      Get
        Return pstrResourceName
      End Get
      Set(ByVal Value As String)
        pstrResourceName = Value
      End Set
    End Property

    Public Overridable Property FullResourceName() As String
      Get
        Return pstrFullResourceName
      End Get
      Set(ByVal Value As String)
        pstrFullResourceName = Value
      End Set
    End Property

    Public Overridable Property NewGenerator() As Boolean
      Get
        Return pbNewGenerator
      End Get
      Set(ByVal Value As Boolean)
        pbNewGenerator = Value
      End Set
    End Property

  End Class

  ''' <summary>
  ''' The report's summary: its title.
  ''' </summary>
  Public Class SummaryInfo

    Private pstrReportTitle As String = String.Empty

    Public Property ReportTitle() As String
      Get
        Return pstrReportTitle
      End Get
      Set(ByVal Value As String)
        pstrReportTitle = Value
      End Set
    End Property

  End Class

  ''' <summary>
  ''' The report's layout: the five sections of a plain report (report header, page header,
  ''' details, report footer, page footer).
  ''' </summary>
  Public Class ReportDefinition

    Private pobjSections As New List(Of Section)

    Public Sub New()
      Dim intIndex As Integer
      For intIndex = 1 To 5
        pobjSections.Add(New Section("Section" & intIndex))
      Next
    End Sub

    Public ReadOnly Property Sections() As IList(Of Section)
      Get
        Return pobjSections
      End Get
    End Property

  End Class

  ''' <summary>
  ''' One named section of a report.
  ''' </summary>
  Public Class Section

    Private pstrName As String

    Friend Sub New(ByVal strName As String)
      pstrName = strName
    End Sub

    Public ReadOnly Property Name() As String
      Get
        Return pstrName
      End Get
    End Property

  End Class

End Namespace
