' Tracks whether the user has changed any input on a form. The constructor clears the flag, then
' walks the form's whole control tree and routes text, check, date and image-workspace change
' events to one handler. That handler raises the flag only while the listener is enabled. Callers
' can disable the listener while they fill controls from code, so those changes are ignored, and
' then enable it again. Set and Reset force or clear the flag, and Value reads it.
Imports System.Windows.Forms
Imports System.Windows.Forms.Control

Imports ImageEditor
Imports ImageEditor.Images

Public Class FormEdited
    Private pbEdited As Boolean
    ''' <summary>
    ''' Starts enabled, so any change raised right after construction already counts as an edit.
    ''' </summary>
    Private pbEditingListenerEnabled As Boolean = True

    Public Sub New(ByVal frmForm As Form)
        Reset()
        ControlsLoad(frmForm.Controls)
    End Sub

    Private Sub ControlsLoad(ByVal objControls As ControlCollection)
        Dim objControl As Control

        For Each objControl In objControls
            If TypeOf objControl Is TextBox Then
                AddHandler DirectCast(objControl, TextBox).TextChanged, AddressOf ValueChanged
            ElseIf TypeOf objControl Is ComboBox Then
                AddHandler DirectCast(objControl, ComboBox).TextChanged, AddressOf ValueChanged
            ElseIf TypeOf objControl Is CheckBox Then
                AddHandler DirectCast(objControl, CheckBox).CheckedChanged, AddressOf ValueChanged
            ElseIf TypeOf objControl Is RadioButton Then
                AddHandler DirectCast(objControl, RadioButton).CheckedChanged, AddressOf ValueChanged
            ElseIf TypeOf objControl Is DateTimePicker Then
                AddHandler DirectCast(objControl, DateTimePicker).ValueChanged, AddressOf ValueChanged
            ElseIf TypeOf objControl Is ImageEditor.Workspace Then
                AddHandler DirectCast(objControl, ImageEditor.Workspace).ImageAdded, AddressOf ImageEditorWorkspaceChanged
                AddHandler DirectCast(objControl, ImageEditor.Workspace).ImageStyleChanged, AddressOf ImageEditorWorkspaceChanged
            End If

            ' Recursion runs for every control, matched or not, so inputs nested in panels, group
            ' boxes or tab pages are wired too.
            ControlsLoad(objControl.Controls)
        Next
    End Sub

    Private Sub ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ChangeDetected()
    End Sub

    ''' <summary>
    ''' The image argument from the workspace events is not needed; any added image or style change
    ''' counts as an edit.
    ''' </summary>
    Private Sub ImageEditorWorkspaceChanged(ByVal objImage As ImageEditor.Images.Image)
        ChangeDetected()
    End Sub

    ''' <summary>
    ''' Only ever raises the flag; it is cleared only through Reset.
    ''' </summary>
    Private Sub ChangeDetected()
        If pbEditingListenerEnabled Then
            pbEdited = True
        End If
    End Sub

    Public Sub ListenerEnable()
        pbEditingListenerEnabled = True
    End Sub

    ''' <summary>
    ''' Disabling does not clear a flag that is already set; call Reset as well if earlier changes
    ''' should be forgotten.
    ''' </summary>
    Public Sub ListenerDisable()
        pbEditingListenerEnabled = False
    End Sub

    Public ReadOnly Property ListenerEnabled() As Boolean
        Get
            Return pbEditingListenerEnabled
        End Get
    End Property

    Public Sub [Set]()
        pbEdited = True
    End Sub

    Public Sub Reset()
        pbEdited = False
    End Sub

    Public ReadOnly Property Value() As Boolean
        Get
            Return pbEdited
        End Get
    End Property
End Class
