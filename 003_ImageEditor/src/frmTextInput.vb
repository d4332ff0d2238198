''' <summary>
''' Dialog that collects a line of text, plus a font and color chosen through a font dialog. The
''' font accepted with OK is kept in a shared field and preset into the font dialog when any later
''' instance loads, so each new dialog starts with the last accepted font; the color is not carried
''' over. OK rejects text that is empty after trimming, shows a warning and keeps the dialog open.
''' Cancel closes the dialog with a Cancel result.
''' </summary>
Friend Class frmTextInput

#Region "Members"

    Private Shared psobjDefaultFont As Font = Nothing
#End Region

#Region "Methods"

    Private Sub frmTextInput_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If psobjDefaultFont IsNot Nothing Then
            dlgFont.Font = psobjDefaultFont
        End If

    End Sub
#End Region

#Region "Properties"

    Public ReadOnly Property InputFontColor() As Color
        Get
            Return dlgFont.Color
        End Get
    End Property
    Public ReadOnly Property InputFont() As Font
        Get
            Return dlgFont.Font
        End Get
    End Property

    Public ReadOnly Property InputText() As String
        Get
            Return txtValue.Text.Trim
        End Get
    End Property
#End Region

#Region "Event Handlers"

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        dlgFont.ShowDialog()

    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If InputText = String.Empty Then
            MessageBox.Show("Please enter some text and then try again.", _
                            Text, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)
            Exit Sub
        End If
        psobjDefaultFont = InputFont
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
#End Region

End Class
