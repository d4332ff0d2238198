Namespace Tools
	Partial Public Class Toolbar
		Inherits System.Windows.Forms.UserControl

		Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				If Not (components Is Nothing) Then
					components.Dispose()
				End If
			End If
			MyBase.Dispose(disposing)
		End Sub

		Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
		Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
		Private components As System.ComponentModel.IContainer

		'NOTE: The following procedure is required by the Windows Form Designer
		'It can be modified using the Windows Form Designer.  
		'Do not modify it using the code editor.
		<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
			Me.ToolStrip = New System.Windows.Forms.ToolStrip
			Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
			Me.SuspendLayout()
			'
			'ToolStrip
			'
			Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
			Me.ToolStrip.Name = "ToolStrip"
			Me.ToolStrip.Size = New System.Drawing.Size(400, 25)
			Me.ToolStrip.TabIndex = 0
			Me.ToolStrip.Text = "ToolStrip1"
			'
			'ToolStrip2
			'
			Me.ToolStrip2.Location = New System.Drawing.Point(0, 25)
			Me.ToolStrip2.Name = "ToolStrip2"
			Me.ToolStrip2.Size = New System.Drawing.Size(400, 25)
			Me.ToolStrip2.TabIndex = 1
			'
			'Toolbar
			'
			Me.Controls.Add(Me.ToolStrip2)
			Me.Controls.Add(Me.ToolStrip)
			Me.Name = "Toolbar"
			Me.Size = New System.Drawing.Size(400, 48)
			Me.ResumeLayout(False)
			Me.PerformLayout()

		End Sub

	End Class
End Namespace
