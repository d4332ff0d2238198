Option Explicit On
Imports DatabaseObjects
Imports AirstripsDB
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

End Class
