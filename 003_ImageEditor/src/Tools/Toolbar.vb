' Builds the editor's two tool strips and connects them to a Workspace. The first strip holds tool
' buttons whose Tag carries a Tool instance, plus command buttons for undo, delete and removing
' rotation. Clicking a tagged button goes through CurrentTool, which checks that button and passes
' the tool to the workspace. The second strip hosts combo boxes for fill colour, line colour, line
' width and line style, and their change events restyle the workspace's selected images and
' repaint. The image button is inserted only when the first predefined image arrives through
' AddImage.
Imports System.Drawing.Drawing2D
Imports ImageEditor.Images


Namespace Tools
	Partial Public Class Toolbar

#Region "Methods"

		Public Sub New()
			MyBase.New()

			'<This call is required by the Windows Form Designer.>
			InitializeComponent()

			'Populate standard toolbar.
			AddToolbarItem(ToolStrip, New SelectPositionSizeTool)
			AddToolbarItem(ToolStrip, New RotateTool)
			' Command buttons get no Tag, so clicking them leaves the current tool unchanged;
			' their work is done in the Click handlers further down.
			pbtnRemoveRotation = AddToolbarItem(ToolStrip, LoadResourceImage("rotateundo.png"), "Remove Rotation")

			ToolStrip.Items.Add(New ToolStripSeparator)
			pbtnUndo = AddToolbarItem(ToolStrip, LoadResourceImage("undo.ico"), "Undo")
			pbtnDelete = AddToolbarItem(ToolStrip, LoadResourceImage("delete.ico"), "Delete")

			ToolStrip.Items.Add(New ToolStripSeparator)
			AddToolbarItem(ToolStrip, New LineTool)
			AddToolbarItem(ToolStrip, New LinePointedTool)
			AddToolbarItem(ToolStrip, New FreehandTool)
			AddToolbarItem(ToolStrip, New RectangleTool)
			AddToolbarItem(ToolStrip, New EllipseTool)
			AddToolbarItem(ToolStrip, New TriangleTool)

			ToolStrip.Items.Add(New ToolStripSeparator)
			AddToolbarItem(ToolStrip, New TextTool)

			'Index of slot that the DrawImage tool will be inserted in to.
			ToolStrip.Items.Add(New ToolStripSeparator)
			' Read after the separator is added, so the image button will be placed at the end of
			' this strip with its combo right after it; if the strip held only the items added
			' above, this would be 16.
			pintDrawImageToolbarIndex = ToolStrip.Items.Count

			'Populate formatting toolstrip.
			plblFillColor = New ToolStripLabel("Fill:")
			ToolStrip2.Items.Add(plblFillColor)
			pcmbFillColor = New ColorComboBox
			pcmbFillColor.Width = 120
			pcmbFillColor.DropDownWidth = 160
			ToolStrip2.Items.Add(New ToolStripControlHost(pcmbFillColor))

			ToolStrip2.Items.Add(New ToolStripSeparator)
			plblLineColor = New ToolStripLabel("Line:")
			ToolStrip2.Items.Add(plblLineColor)
			pcmbLineColor = New ColorComboBox
			pcmbLineColor.Width = 120
			pcmbLineColor.DropDownWidth = 160
			' This is set while pobjWorkspace is still Nothing; the colour change handlers below
			' check for that before touching the workspace.
			pcmbLineColor.SelectedColor = Color.Black
			ToolStrip2.Items.Add(New ToolStripControlHost(pcmbLineColor))

			plblLineWidth = New ToolStripLabel("Line Width:")
			ToolStrip2.Items.Add(plblLineWidth)
			pcmbLineWidth = New LineWidthComboBox
			pcmbLineWidth.Width = 80
			pcmbLineWidth.DropDownWidth = 80
			ToolStrip2.Items.Add(New ToolStripControlHost(pcmbLineWidth))

			plblLineStyle = New ToolStripLabel("Line Style:")
			ToolStrip2.Items.Add(plblLineStyle)
			pcmbLineStyle = New LineStyleComboBox
			pcmbLineStyle.Width = 80
			pcmbLineStyle.DropDownWidth = 80
			ToolStrip2.Items.Add(New ToolStripControlHost(pcmbLineStyle))

		End Sub

		Private Function LoadResourceImage(ByVal strResourceName As String) As System.Drawing.Bitmap
			Dim objAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
			' Manifest resource names are the assembly name, a dot and the file name, so each
			' image is looked up at that root level, e.g. the assembly name followed by
			' ".undo.ico".
			Dim objStream As IO.Stream = objAssembly.GetManifestResourceStream(objAssembly.GetName.Name & "." & strResourceName)
			objAssembly = Nothing
			LoadResourceImage = New System.Drawing.Bitmap(objStream)
			objStream.Close()
		End Function

		Private WithEvents pobjWorkspace As Workspace
		Friend WriteOnly Property Workspace() As Workspace
			Set(ByVal Value As Workspace)
				pobjWorkspace = Value

				' The workspace is stored first because this click raises ItemClicked, whose
				' CurrentTool setter hands the tool to pobjWorkspace; the click selects whichever
				' item sits at index 0.
				ToolStrip.Items.Item(0).PerformClick()
				pobjWorkspace_SelectedImagesChanged()
			End Set
		End Property

		''' <summary>
		''' An index of -1 appends; any other value inserts at that index and shifts later items
		''' right. No Tag is set, so ItemClicked ignores these buttons.
		''' </summary>
		Private Overloads Function AddToolbarItem(ByVal objToolStrip As ToolStrip, ByVal objImage As System.Drawing.Image, ByVal strText As String, Optional ByVal intInsert As Integer = -1) As ToolStripButton
			Dim objButton As New ToolStripButton
			objButton.Image = objImage
			objButton.ToolTipText = strText
			If intInsert <> -1 Then
				objToolStrip.Items.Insert(intInsert, objButton)
			Else
				objToolStrip.Items.Add(objButton)
			End If
			Return objButton
		End Function

		''' <summary>
		''' The tool instance is kept in Tag, where ToolStrip_ItemClicked and CurrentTool read it
		''' back; its icon and name become the button image and tooltip.
		''' </summary>
		Private Overloads Function AddToolbarItem(ByVal objToolStrip As ToolStrip, ByVal objTool As Tool, Optional ByVal intInsert As Integer = -1) As ToolStripButton
			Dim objButton As New ToolStripButton
			objButton.Image = objTool.AssociatedIcon
			objButton.ToolTipText = objTool.Name
			objButton.Tag = objTool
			If intInsert <> -1 Then
				objToolStrip.Items.Insert(intInsert, objButton)
			Else
				objToolStrip.Items.Add(objButton)
			End If
			Return objButton
		End Function

		Private pbImagesListLoaded As Boolean = False

		''' <summary>
		''' Each image goes into the combo box; only the first call also builds the image button and
		''' places the combo, because ImagesListLoad reads item 0.
		''' </summary>
		Public Sub AddImage(ByVal objImage As PredefinedImage)
			pcmbImages.Items.Add(objImage)
			If Not pbImagesListLoaded Then
				ImagesListLoad()
				pbImagesListLoaded = True
			End If
		End Sub

		Private Sub ImagesListLoad()
			'Populate draw image toolstrip.
			Dim objImageTool As ImageTool = ImageToolCreate(pcmbImages.Items.Item(0))
			Dim intImageIndex As Integer = pintDrawImageToolbarIndex
			AddToolbarItem(ToolStrip, objImageTool, intImageIndex)

			pcmbImages.Width = 120
			pcmbImages.DropDownWidth = 160
			' Inserting the button at the saved index pushes later items along, so the combo lands
			' directly after it at index plus one.
			ToolStrip.Items.Insert(intImageIndex + 1, New ToolStripControlHost(pcmbImages))
		End Sub

		Private Function ImageToolCreate(ByVal objImage As PredefinedImage) As ImageTool
			Return New ImageTool(objImage)
		End Function

		Private pintDrawImageToolbarIndex As Integer
		Private pobjCurrentToolItem As ToolStripButton
		''' <summary>
		''' Set the tool that is currently selected.
		''' </summary>
		Public WriteOnly Property CurrentTool() As Tool
			Set(ByVal Value As Tool)
				' Matching is by runtime type, not by instance, so any ImageTool matches the
				' single image button whatever image it holds; the loop stops at the first match.
				Dim objItem As ToolStripItem = Nothing
				For Each objItem In ToolStrip.Items
					If objItem.Tag IsNot Nothing AndAlso Value.GetType.Equals(objItem.Tag.GetType) Then Exit For
				Next
				' The old button is unchecked before the new one is checked, so only one tool
				' button shows as checked.
				If pobjCurrentToolItem IsNot Nothing Then pobjCurrentToolItem.Checked = False
				pobjWorkspace.CurrentTool = Value
				pobjCurrentToolItem = objItem
				pobjCurrentToolItem.Checked = True
			End Set
		End Property

		Private Sub ToolStrip_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip.ItemClicked, ToolStrip2.ItemClicked
			' Both strips route here. Only items whose Tag holds a tool switch tools, so labels,
			' separators, control hosts and command buttons are ignored.
			If e.ClickedItem.Tag IsNot Nothing Then
				CurrentTool = e.ClickedItem.Tag
			End If
		End Sub

		Public ReadOnly Property LineWidth() As Single
			Get
				' This returns the point size of the chosen entry, the same value the width
				' handler assigns to vector images.
				Return pcmbLineWidth.SelectedLineWidth.PointSize
			End Get
		End Property

		Public ReadOnly Property LineStyle() As DashStyle
			Get
				Return pcmbLineStyle.SelectedStyle
			End Get
		End Property

		Public ReadOnly Property LineColor() As Color
			Get
				Return pcmbLineColor.SelectedColor
			End Get
		End Property

		Public ReadOnly Property FillColor() As Color
			Get
				Return pcmbFillColor.SelectedColor
			End Get
		End Property

		Private Sub pcmbFillColor_SelectedColorChanged(ByVal stColor As System.Drawing.Color) Handles pcmbFillColor.SelectedColorChanged
			If pobjWorkspace IsNot Nothing Then
				Dim objImage As Image
				For Each objImage In pobjWorkspace.SelectedImages
					' Only images that report CanFill take a fill colour; the line colour handler
					' below applies to every selected image.
					If objImage.CanFill Then
						objImage.FillColor = stColor
					End If
				Next
				' Listeners are told of the style change, and then Invalidate schedules a repaint
				' so the new colours show.
				pobjWorkspace.RaiseEventSelectedImagesStyleChanged()
				pobjWorkspace.Invalidate()
			End If
		End Sub

		Private Sub pcmbLineColor_SelectedColorChanged(ByVal stColor As System.Drawing.Color) Handles pcmbLineColor.SelectedColorChanged
			If pobjWorkspace IsNot Nothing Then
				Dim objImage As Image
				For Each objImage In pobjWorkspace.SelectedImages
					objImage.LineColor = stColor
				Next
				pobjWorkspace.RaiseEventSelectedImagesStyleChanged()
				pobjWorkspace.Invalidate()
			End If
		End Sub

		Private Sub pobjWorkspace_SelectedImagesChanged() Handles pobjWorkspace.SelectedImagesChanged
		End Sub

		Private Sub pcmbLineWidth_SelectedWidthChanged(ByVal objWidth As LineWidthComboBox.LineWidth) Handles pcmbLineWidth.SelectedWidthChanged
			Dim objVectorImage As VectorImage
			For Each objImage As Image In pobjWorkspace.SelectedImages
				' Width applies only to VectorImage instances; other selected images keep their
				' settings.
				If TypeOf objImage Is VectorImage Then
					objVectorImage = objImage
					objVectorImage.LineWidth = objWidth.PointSize
				End If
			Next
			pobjWorkspace.RaiseEventSelectedImagesStyleChanged()
			pobjWorkspace.Invalidate()
		End Sub

		Private Sub pcmbLineStyle_SelectedStyleChanged(ByVal eStyle As System.Drawing.Drawing2D.DashStyle) Handles pcmbLineStyle.SelectedStyleChanged
			Dim objVectorImage As VectorImage
			For Each objImage As Image In pobjWorkspace.SelectedImages
				If TypeOf objImage Is VectorImage Then
					objVectorImage = objImage
					objVectorImage.LineStyle = eStyle
				End If
			Next
			pobjWorkspace.RaiseEventSelectedImagesStyleChanged()
			pobjWorkspace.Invalidate()
		End Sub

		Private Sub pcmbImages_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcmbImages.SelectedIndexChanged
			' This is ignored until ImagesListLoad has placed the button, because before then the
			' saved index does not point at the image button.
			If pbImagesListLoaded AndAlso pcmbImages.SelectedItem IsNot Nothing Then
				Dim objCurrentTool As ImageTool = ImageToolCreate(pcmbImages.SelectedItem)
				' Replacing the Tag means a later click on the image button picks the newly
				' selected image. CurrentTool is set only when a workspace exists, since the
				' setter passes the tool to it.
				ToolStrip.Items(pintDrawImageToolbarIndex).Tag = objCurrentTool
				If pobjWorkspace IsNot Nothing Then
					CurrentTool = objCurrentTool
				End If
			End If
		End Sub

		Private Sub pbtnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbtnDelete.Click
			pobjWorkspace.SelectedImagesDelete()
		End Sub

		Private Sub pbtnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbtnUndo.Click
			pobjWorkspace.Undo()
		End Sub

#End Region

#Region "Commands"

		Private WithEvents pbtnUndo As ToolStripButton
		Private WithEvents pbtnRemoveRotation As ToolStripButton
		Private WithEvents pbtnDelete As ToolStripButton

		Private Sub pbtnUndo_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbtnUndo.MouseEnter
			UndoButtonTooltipUpdate()
		End Sub

		Private Sub UndoButtonTooltipUpdate()
			' The tooltip is refreshed on each hover so it names the step Undo would reverse, and
			' it falls back to "Undo" when there is nothing to undo.
			If pobjWorkspace.UndoHistory.CanUndo Then
				pbtnUndo.ToolTipText = pobjWorkspace.UndoHistory.Description
			Else
				pbtnUndo.ToolTipText = "Undo"
			End If
		End Sub

		Private Sub pbtnRemoveRotation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbtnRemoveRotation.Click
			pobjWorkspace.UnRotateSelectedImages()
		End Sub

#End Region

#Region "Line scope"

		Private plblFillColor As ToolStripLabel
		Private WithEvents pcmbFillColor As ColorComboBox
		Private plblLineWidth As ToolStripLabel
		Private WithEvents pcmbLineWidth As LineWidthComboBox
		Private plblLineColor As ToolStripLabel
		Private WithEvents pcmbLineColor As ColorComboBox
		Private plblLineStyle As ToolStripLabel
		Private WithEvents pcmbLineStyle As LineStyleComboBox
		Private plblImage As ToolStripLabel
		Private WithEvents pcmbImages As New ImageComboBox


#End Region

	End Class
End Namespace
