''' <summary>
''' Shows the program's name and version with the company details and copyright. Startup shows it
''' as a splash without a close button; Help > About shows it as a dialog after DisplayClose.
''' </summary>
Public Class frmAbout

    Public Sub New()
        InitializeComponent()

        lblProgram.Text = Application.ProductName & " " & My.Application.Info.Version.ToString
        lblCompany.Text = GarteRelDetails.Name & vbNewLine & _
            GarteRelDetails.Address & vbNewLine & _
            "Mobile: " & GarteRelDetails.MobilePhone & "   Fax: " & GarteRelDetails.FaxNumber & vbNewLine & _
            "Email: " & GarteRelDetails.EmailAddress & vbNewLine & _
            GarteRelDetails.WebsiteAddress & vbNewLine & vbNewLine & _
            "Written by " & GarteRelDetails.SoftwareAuthors
        lblCopyright.Text = GarteRelDetails.Copyright
    End Sub

    ''' <summary>
    ''' Shows the close button, which the splash does not have.
    ''' </summary>
    Public Sub DisplayClose()
        btnClose.Visible = True
        Me.AcceptButton = btnClose
        Me.CancelButton = btnClose
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
