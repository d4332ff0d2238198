' Keeps a form's window state, position and size in the registry under "FormRestore\<form name>"
' beneath the given root key. The constructor opens or creates that key and applies the stored
' values at once. The form's Closed event writes them back, and the key is closed only when the
' form is disposed. The Type flags choose whether position, size or both are restored and saved.
' Window state is always handled. When position is not restored, an owned form is centred
' according to its StartPosition.
Imports Microsoft.Win32
Imports System.Windows.Forms

Public Class FormRestore
    Private WithEvents pfrmForm As System.Windows.Forms.Form
    Private pobjKey As Microsoft.Win32.RegistryKey
    ''' <summary>
    ''' A combination of Type flags that controls which values Restore and Save touch.
    ''' </summary>
    Private peRestoreType As Type

#Region "FormRestore.Type [Enumerator]"
    ''' <summary>
    ''' Values are distinct bits so they combine with Or; Size Or Position gives 3, meaning both.
    ''' </summary>
    Public Enum Type
        Size = 1
        Position = 2
    End Enum
#End Region

#Region "Constructors And Destructors"
    Public Sub New(ByVal frmForm As Form, ByVal objRootKey As RegistryKey)
        Me.New(frmForm, objRootKey, Type.Size Or Type.Position)
    End Sub

    Public Sub New(ByVal frmForm As Form, ByVal objRootKey As RegistryKey, ByVal eRestoreType As Type)
        Me.pfrmForm = frmForm
        Me.peRestoreType = eRestoreType

        ' The key path uses the form's Name, so all forms sharing a Name share one stored layout.
        pobjKey = GetKey(objRootKey, frmForm.Name)
        Restore()
    End Sub
#End Region

#Region "Methods"
    Private Function GetKey(ByVal objRootKey As RegistryKey, ByVal strFormName As String) As RegistryKey
        Dim strKey As String
        strKey = "FormRestore\" + strFormName
        ' Opened writable because Save writes through the same key later; created when it does not
        ' exist yet.
        GetKey = objRootKey.OpenSubKey(strKey, True)
        If GetKey Is Nothing Then GetKey = objRootKey.CreateSubKey(strKey)
    End Function

    Private Sub Restore()
        Dim lngValue As Long
        ' A missing value falls back to Normal, so a form never seen before keeps its designed
        ' bounds.
        pfrmForm.WindowState = CType(pobjKey.GetValue("WindowState", FormWindowState.Normal), Integer)
        If pfrmForm.WindowState = FormWindowState.Normal Then
            If Me.peRestoreType And Type.Position Then
                lngValue = CType(pobjKey.GetValue("Top", -1), Long)
                ' Position is applied only if it is non-negative and at least 50 pixels inside the
                ' primary screen; on a 1080-pixel-high screen Top is accepted from 0 to 1029. The
                ' default of -1 for a missing value always fails this test.
                If lngValue >= 0 And lngValue < Screen.PrimaryScreen.Bounds.Height - 50 Then
                    pfrmForm.Top = CType(lngValue, Integer)
                End If
                lngValue = CType(pobjKey.GetValue("Left", -1), Long)
                If lngValue >= 0 And lngValue < Screen.PrimaryScreen.Bounds.Width - 50 Then
                    pfrmForm.Left = CType(lngValue, Integer)
                End If
            End If
            If Me.peRestoreType And Type.Size Then
                lngValue = CType(pobjKey.GetValue("Width", -1), Long)
                ' Size has no upper bound check; any stored non-negative width or height is
                ' applied.
                If lngValue >= 0 Then
                    pfrmForm.Width = CType(lngValue, Integer)
                End If
                lngValue = CType(pobjKey.GetValue("Height", -1), Long)
                If lngValue >= 0 Then
                    pfrmForm.Height = CType(lngValue, Integer)
                End If
            End If
        End If

        ' Centring runs only when position is not being restored, and only for a form with an
        ' Owner.
        If (Me.peRestoreType And Type.Position) = 0 Then 'If Position has not already been set centre the form
            If pfrmForm.Owner IsNot Nothing Then
                Select Case pfrmForm.StartPosition
                    Case FormStartPosition.CenterParent
                        CenterControl(New Rectangle(pfrmForm.Owner.Location, pfrmForm.Owner.Size), pfrmForm)
                    Case FormStartPosition.CenterScreen
                        CenterControl(Screen.PrimaryScreen.WorkingArea, pfrmForm)
                End Select
            End If
        End If
    End Sub

    Private Sub CenterControl(ByVal objParentRectangle As Rectangle, ByVal objControl As Control)
        ' For example, a parent with Left 100 and Width 800 and a control 300 wide gives 100 + 250
        ' = 350; the / division gives a Double, which CType rounds to the nearest Integer.
        objControl.Left = CType(objParentRectangle.Left + (objParentRectangle.Width - objControl.Width) / 2, Integer)
        objControl.Top = CType(objParentRectangle.Top + (objParentRectangle.Height - objControl.Height) / 2, Integer)
    End Sub

    Private Sub Save()
        ' A minimized form keeps the state saved before, so it never opens minimized.
        If pfrmForm.WindowState <> FormWindowState.Minimized Then pobjKey.SetValue("WindowState", CType(pfrmForm.WindowState, Integer))
        ' Bounds are saved only in the Normal state, so a maximized form keeps its last normal
        ' position and size in the registry.
        If pfrmForm.WindowState = FormWindowState.Normal Then
            If Me.peRestoreType And Type.Position Then
                pobjKey.SetValue("Top", pfrmForm.Top)
                pobjKey.SetValue("Left", pfrmForm.Left)
            End If
            If Me.peRestoreType And Type.Size Then
                pobjKey.SetValue("Width", pfrmForm.Width)
                pobjKey.SetValue("Height", pfrmForm.Height)
            End If
        End If
    End Sub
#End Region

#Region "Event Listeners"
    Private Sub pfrmForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles pfrmForm.Closed
        Save()
    End Sub

    Private Sub pfrmForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles pfrmForm.Disposed
        ' Held until the form is gone, since a form closed and shown again saves once more.
        pobjKey.Close()
    End Sub
#End Region

End Class
