' Edits a runway direction through its first number only: the first two characters hold a value
' from 01 to 18, and the whole Text is produced by RunwayDirection.Parse(...).ToString() on that
' number. pstrDegrees keeps the digits typed so far. SetDegrees writes both it and Text, then
' reselects the first two characters. Default key handling is suppressed, so keys change Text only
' through SetDegrees.
Option Strict On
Option Explicit On

Public Class RunwayDirectionTextbox
    Inherits TextBox

    Private Const pcstrDegreesDefault As String = "18"
    ''' <summary>
    ''' Holds the digits typed so far: empty, one digit waiting for a second, or two digits.
    ''' </summary>
    Private pstrDegrees As String = String.Empty

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Any parse failure on the current Text reads as RunwayDirection.Null. Setting a null value
    ''' leaves pstrDegrees as it was.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Value() As AirstripsDB.RunwayDirection
        Get
            Try
                Return Global.AirstripsDB.RunwayDirection.Parse(MyBase.Text)
            Catch ex As Exception
                Return Global.AirstripsDB.RunwayDirection.Null
            End Try

        End Get
        Set(ByVal objRunway As AirstripsDB.RunwayDirection)
            MyBase.Text = objRunway.ToString()
            If Not objRunway.IsNull Then
                pstrDegrees = objRunway.Direction1String
            End If
        End Set
    End Property

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        SelectionLength = 0
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        SelectDirection1()

        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        SelectDirection1()
        MyBase.OnGotFocus(e)
    End Sub

    ''' <summary>
    ''' Reads the two selected characters back into pstrDegrees, so keys start from what is shown.
    ''' </summary>
    Private Sub SelectDirection1()
        MyBase.SelectionStart = 0
        MyBase.SelectionLength = 2

        pstrDegrees = MyBase.SelectedText
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim strDegrees As String

        strDegrees = pstrDegrees

        If Char.IsNumber(e.KeyChar) Then
            ' A 0 followed by another 0 cannot form a direction and falls back to "18". A lone "0"
            ' otherwise takes the next digit, so 0 then 7 gives "07". 1 then 9 gives 19 > 18,
            ' which also becomes "18".
            If strDegrees = "0" And e.KeyChar = "0"c Then
                strDegrees = pcstrDegreesDefault
            ElseIf strDegrees.Length = 1 Then
                strDegrees = strDegrees & CStr(e.KeyChar)
            Else
                strDegrees = CStr(e.KeyChar)
            End If

            If Integer.Parse(strDegrees) > 18 Then
                strDegrees = pcstrDegreesDefault
            ElseIf strDegrees.Length > 2 Then
                strDegrees = strDegrees.Substring(1, 2)
            End If
        End If

        ' Non-digit keys reach this call unchanged, so it only redraws the text and reselects it.
        SetDegrees(strDegrees)

        e.Handled = True
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim strDegrees As String
        strDegrees = pstrDegrees

        ' Back and Delete take two steps: any other value first becomes "18", then "18" or empty
        ' clears the box.
        If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Then
            If strDegrees = pcstrDegreesDefault Or strDegrees = String.Empty Then
                strDegrees = String.Empty
            Else
                strDegrees = pcstrDegreesDefault
            End If
        ElseIf e.KeyCode = Keys.Up Or e.KeyCode = Keys.Right Then
            Dim intDegrees As Integer

            If strDegrees = String.Empty Then
                strDegrees = pcstrDegreesDefault
            End If

            intDegrees = Integer.Parse(strDegrees)
            If intDegrees + 1 <= 18 Then
                strDegrees = (intDegrees + 1).ToString("00")
            End If

        ElseIf e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Then
            Dim intDegrees As Integer

            If strDegrees = String.Empty Then
                strDegrees = pcstrDegreesDefault
            End If

            intDegrees = Integer.Parse(strDegrees)
            If intDegrees - 1 > 0 Then
                strDegrees = (intDegrees - 1).ToString("00")
            End If
        End If

        SetDegrees(strDegrees)

        e.Handled = True
        MyBase.OnKeyDown(e)
    End Sub


    Private Sub SetDegrees(ByVal strNewDegrees As String)
        If strNewDegrees = String.Empty Then
            MyBase.Text = String.Empty
        ElseIf strNewDegrees = "0" Then
            MyBase.Text = Global.AirstripsDB.RunwayDirection.Parse(pcstrDegreesDefault).ToString()
        Else
            MyBase.Text = Global.AirstripsDB.RunwayDirection.Parse(strNewDegrees).ToString()
        End If

        pstrDegrees = strNewDegrees

        MyBase.SelectionStart = 0
        MyBase.SelectionLength = 2
    End Sub
End Class
