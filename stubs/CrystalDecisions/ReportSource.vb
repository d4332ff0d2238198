' Stands in for Crystal Reports (CrystalDecisions.ReportSource and CrystalDecisions.Shared): the
' cached-report interface and the types it names.

Namespace ReportSource

  ''' <summary>
  ''' A report that a cache may keep and rebuild through CreateReport.
  ''' </summary>
  Public Interface ICachedReport
    Property IsCacheable() As Boolean
    Property ShareDBLogonInfo() As Boolean
    Property CacheTimeOut() As TimeSpan
    Function CreateReport() As CrystalReports.Engine.ReportDocument
    Function GetCustomizedCacheKey(ByVal request As RequestContext) As String
  End Interface

  ''' <summary>
  ''' Default settings of cached reports.
  ''' </summary>
  Public Class CachedReportConstants
    ''' <summary>
    ''' How long a cached report is kept by default.
    ''' </summary>
    Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(10)
  End Class

  ''' <summary>
  ''' The request a cached report is asked for under.
  ''' </summary>
  Public Class RequestContext
  End Class

End Namespace

Namespace [Shared]

  ''' <summary>
  ''' A report's export settings; named by the cached report's toolbox bitmap.
  ''' </summary>
  Public Class ExportOptions
  End Class

End Namespace
