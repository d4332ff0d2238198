Namespace Tools
	''' <summary>
	''' Base of every drawing tool. The workspace hands its mouse and key input to the current
	''' tool, which works on that workspace.
	''' </summary>
	Public MustInherit Class Tool

#Region "Members"

		Private pobjWorkspace As Workspace
		Private pbCaptureEnabled As Boolean
#End Region

#Region "Properties"

		''' <summary>
		''' The name shown as the tool's tooltip on the toolbar.
		''' </summary>
		Public MustOverride ReadOnly Property Name() As String

		''' <summary>
		''' The icon shown on the tool's toolbar button.
		''' </summary>
		Public MustOverride ReadOnly Property AssociatedIcon() As System.Drawing.Image

		''' <summary>
		''' The cursor the workspace shows while this tool is current.
		''' </summary>
		Protected Friend MustOverride ReadOnly Property Cursor() As System.Windows.Forms.Cursor

		''' <summary>
		''' The workspace the tool works on; set by the workspace when the tool becomes current.
		''' </summary>
		Protected Friend Property Workspace() As Workspace
			Get
				Return pobjWorkspace
			End Get
			Set(ByVal Value As Workspace)
				pobjWorkspace = Value
			End Set
		End Property

		''' <summary>
		''' True while a drag started by this tool runs.
		''' </summary>
		Protected Property CaptureEnabled() As Boolean
			Get
				Return pbCaptureEnabled
			End Get
			Set(ByVal Value As Boolean)
				pbCaptureEnabled = Value
			End Set
		End Property
#End Region

#Region "Mouse and Key Event Handlers"

		Protected Friend MustOverride Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
		Protected Friend MustOverride Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
		Protected Friend MustOverride Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
		Protected Friend MustOverride Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
		Protected Friend MustOverride Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
#End Region

#Region "Methods"

		''' <summary>
		''' Gives a new image the line colour, width and style and the fill colour chosen on the
		''' workspace's toolbar. The fill is set only on images that can be filled.
		''' </summary>
		Protected Sub CopyFormattingTo(ByVal objImage As Images.Image)
			With pobjWorkspace.Toolbar
				objImage.LineColor = .LineColor
				objImage.LineWidth = .LineWidth
				objImage.LineStyle = .LineStyle
				If objImage.CanFill Then objImage.FillColor = .FillColor
			End With
		End Sub

		''' <summary>
		''' Loads the ImageEditor.&lt;name&gt; manifest resource of this assembly as a bitmap. The
		''' stream stays open, as GDI+ reads from it for the bitmap's lifetime.
		''' </summary>
		Protected Shared Function LoadResourceImage(ByVal strResourceName As String) As System.Drawing.Bitmap
			Dim objAssembly As Reflection.Assembly = GetType(Tool).Assembly
			Dim objStream As IO.Stream = objAssembly.GetManifestResourceStream(objAssembly.GetName.Name & "." & strResourceName)
			Return New System.Drawing.Bitmap(objStream)
		End Function
#End Region

	End Class
End Namespace
