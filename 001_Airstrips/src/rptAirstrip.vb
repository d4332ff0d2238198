' Typed Crystal report class that names the embedded report resource for the engine and gives
' typed access to the report's first five sections. ResourceName and FullResourceName return fixed
' strings and their setters discard values, so the resource cannot be changed at runtime. The
' Section properties index ReportDefinition.Sections by position, so they rely on the report
' keeping at least five sections in that order.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters
Imports System

Public Class rptAirstrip
  Inherits ReportClass

  Public Sub New()
  End Sub

  Public Overrides Property ResourceName() As [String]
    Get
      Return "rptAirstrip.rpt"
    End Get
    Set(value As [String])
      ' Do nothing
    End Set
  End Property

  Public Overrides Property NewGenerator() As Boolean
    Get
      Return True
    End Get
    Set(value As Boolean)
      ' Do nothing
    End Set
  End Property

  Public Overrides Property FullResourceName() As [String]
    Get
      ' Namespace-qualified form of ResourceName; both must name the same report.
      Return "Airstrips.rptAirstrip.rpt"
    End Get
    Set(value As [String])
      ' do nothing
    End Set
  End Property

  ''' <summary>
  ''' Hidden from the property grid and from designer serialization, since the section comes from
  ''' the loaded report definition rather than from a stored value.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(0)
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(1)
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(2)
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(3)
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(4)
    End Get
  End Property


End Class
