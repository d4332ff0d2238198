Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Dialog that displays whatever report is assigned to it.
''' </summary>
Public Class frmReportViewer

  ''' <summary>
  ''' The caption is read from the report title here, once, so the title must be set before
  ''' assigning.
  ''' </summary>
  Public WriteOnly Property Report() As ReportClass
    Set(value As ReportClass)

      ' Set the form title to the report title.
      Me.Text = value.SummaryInfo.ReportTitle

      ' Assign the report to the viewer.
      Me.crvViewer.ReportSource = value

    End Set
  End Property

End Class
