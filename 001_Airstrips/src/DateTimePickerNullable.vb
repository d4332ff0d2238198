Option Strict On
Option Explicit On

''' <summary>
''' The empty state is shown by a CustomFormat of one space. While empty, Value reads Date.MinValue.
''' Each switch of CustomFormat is followed by Invalidate, since Mono does not repaint on it.
''' </summary>
Public Class DateTimePickerNullable
    Inherits DateTimePicker

    Public Sub New()
        MyBase.New()
        Format = DateTimePickerFormat.Custom
    End Sub

    Public Overloads Property Value() As DateTime
        Get
            If CustomFormat = " " Then
                Return Date.MinValue
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal dtmNewValue As Date)
            ' Either sentinel shows the picker empty and leaves MyBase.Value unchanged.
            If dtmNewValue = Date.MinValue Or dtmNewValue = #12/30/1899# Then
                CustomFormat = " "
            Else
                CustomFormat = Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
                MyBase.Value = dtmNewValue
            End If
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
            CustomFormat = " "
            Invalidate()
            ' The base raises ValueChanged without leaving the empty state, as the override would.
            MyBase.OnValueChanged(EventArgs.Empty)
        End If
        MyBase.OnKeyUp(e)
    End Sub

    Protected Overrides Sub OnDropDown(ByVal eventargs As System.EventArgs)
        If CustomFormat = " " Then
            ' Opening the calendar on an empty picker starts it at today's date.
            MyBase.Value = Date.Today
        End If
        MyBase.OnDropDown(eventargs)
    End Sub

    Protected Overrides Sub OnValueChanged(ByVal eventargs As System.EventArgs)
        ' Any value change, including one picked from the calendar, leaves the empty state.
        CustomFormat = Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        Invalidate()
        MyBase.OnValueChanged(eventargs)
    End Sub

End Class
