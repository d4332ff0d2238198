' Base for report viewers: a subclass passes its report to the constructor and fills it in Load,
' and Show calls Load before opening the modal viewer form.
Imports CrystalDecisions.CrystalReports.Engine

Public MustInherit Class ReportViewer

  Private pobjReport As ReportClass

  Protected MustOverride Sub Load()

  Protected Sub New(objReport As ReportClass)
    pobjReport = objReport
  End Sub

  Protected ReadOnly Property Report() As ReportClass
    Get
      Return pobjReport
    End Get
  End Property

  Public Overridable Sub Show()

    Dim frmReportViewer As frmReportViewer

    Cursor.Current = Cursors.WaitCursor

    ' Load runs before the report is handed to the form, because the form copies the report title
    ' into its caption when the report is assigned.
    Load()

    ' Assign the report to the viewer form.
    frmReportViewer = New frmReportViewer
    frmReportViewer.Report = pobjReport

    Cursor.Current = Cursors.Default

    frmReportViewer.ShowDialog()
    frmReportViewer.Dispose()

  End Sub

End Class
