' Wraps the Windows Forms message box so that calls without a caption use one shared caption. It
' starts as the application's product name and can be replaced through Caption. The caption is
' static, so a change affects every later call in the process.
Imports System.Windows.Forms

Public Class MessageBox
	Private Shared psstrCaption As String = Application.ProductName

	Public Shared WriteOnly Property Caption() As String
		Set(ByVal Value As String)
			psstrCaption = Value
		End Set
	End Property

	Public Shared Overloads Function Show(ByVal text As String, ByVal buttons As MessageBoxButtons, ByVal icons As MessageBoxIcon) As DialogResult
		Return System.Windows.Forms.MessageBox.Show(text, psstrCaption, buttons, icons)
	End Function

	''' <summary>
	''' Shows a box with its own caption instead of the shared one.
	''' </summary>
	Public Shared Overloads Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icons As MessageBoxIcon) As DialogResult
		' The shared caption is left unchanged here.
		Return System.Windows.Forms.MessageBox.Show(text, caption, buttons, icons)
	End Function

	Public Shared Overloads Function Show(ByVal text As String, ByVal buttons As MessageBoxButtons, ByVal icons As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
		Return System.Windows.Forms.MessageBox.Show(text, psstrCaption, buttons, icons, defaultButton)
	End Function

End Class
