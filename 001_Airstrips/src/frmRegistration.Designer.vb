<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRegistration
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdEvaluate As System.Windows.Forms.Button
	Public WithEvents lblRegistrationCode As System.Windows.Forms.Label
	Public WithEvents picLabelContainer As System.Windows.Forms.Panel
	Public WithEvents cmdPasteCode As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents Image As System.Windows.Forms.PictureBox
	Public WithEvents lblTitle As System.Windows.Forms.Label
	Public WithEvents picBanner As System.Windows.Forms.Panel
	Public WithEvents fraLine As System.Windows.Forms.GroupBox
	Public WithEvents cmdRegister As System.Windows.Forms.Button
	Public WithEvents fraRegistrationCode As System.Windows.Forms.GroupBox
	Public WithEvents lblWelcome As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistration))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdEvaluate = New System.Windows.Forms.Button
        Me.picLabelContainer = New System.Windows.Forms.Panel
        Me.lblRegistrationCode = New System.Windows.Forms.Label
        Me.cmdPasteCode = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.picBanner = New System.Windows.Forms.Panel
        Me.Image = New System.Windows.Forms.PictureBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.fraLine = New System.Windows.Forms.GroupBox
        Me.cmdRegister = New System.Windows.Forms.Button
        Me.fraRegistrationCode = New System.Windows.Forms.GroupBox
        Me.lblWelcome = New System.Windows.Forms.Label
        Me.txtRegistration0 = New System.Windows.Forms.TextBox
        Me.txtRegistration1 = New System.Windows.Forms.TextBox
        Me.txtRegistration2 = New System.Windows.Forms.TextBox
        Me.txtRegistration3 = New System.Windows.Forms.TextBox
        Me.txtRegistration4 = New System.Windows.Forms.TextBox
        Me.picLabelContainer.SuspendLayout()
        Me.picBanner.SuspendLayout()
        CType(Me.Image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdEvaluate
        '
        Me.cmdEvaluate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEvaluate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEvaluate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEvaluate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEvaluate.Location = New System.Drawing.Point(280, 272)
        Me.cmdEvaluate.Name = "cmdEvaluate"
        Me.cmdEvaluate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEvaluate.Size = New System.Drawing.Size(81, 25)
        Me.cmdEvaluate.TabIndex = 7
        Me.cmdEvaluate.Text = "Evaluate"
        Me.cmdEvaluate.UseVisualStyleBackColor = False
        '
        'picLabelContainer
        '
        Me.picLabelContainer.BackColor = System.Drawing.SystemColors.Control
        Me.picLabelContainer.Controls.Add(Me.lblRegistrationCode)
        Me.picLabelContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.picLabelContainer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLabelContainer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picLabelContainer.Location = New System.Drawing.Point(16, 152)
        Me.picLabelContainer.Name = "picLabelContainer"
        Me.picLabelContainer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picLabelContainer.Size = New System.Drawing.Size(105, 17)
        Me.picLabelContainer.TabIndex = 14
        Me.picLabelContainer.TabStop = True
        '
        'lblRegistrationCode
        '
        Me.lblRegistrationCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblRegistrationCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRegistrationCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistrationCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRegistrationCode.Location = New System.Drawing.Point(0, 0)
        Me.lblRegistrationCode.Name = "lblRegistrationCode"
        Me.lblRegistrationCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegistrationCode.Size = New System.Drawing.Size(115, 17)
        Me.lblRegistrationCode.TabIndex = 15
        Me.lblRegistrationCode.Text = "Registration Code"
        '
        'cmdPasteCode
        '
        Me.cmdPasteCode.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPasteCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPasteCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPasteCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPasteCode.Location = New System.Drawing.Point(328, 188)
        Me.cmdPasteCode.Name = "cmdPasteCode"
        Me.cmdPasteCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPasteCode.Size = New System.Drawing.Size(129, 25)
        Me.cmdPasteCode.TabIndex = 5
        Me.cmdPasteCode.Text = "Paste from Clipboard"
        Me.cmdPasteCode.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(376, 272)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'picBanner
        '
        Me.picBanner.BackColor = System.Drawing.Color.White
        Me.picBanner.Controls.Add(Me.Image)
        Me.picBanner.Controls.Add(Me.lblTitle)
        Me.picBanner.Cursor = System.Windows.Forms.Cursors.Default
        Me.picBanner.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picBanner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picBanner.Location = New System.Drawing.Point(0, 0)
        Me.picBanner.Name = "picBanner"
        Me.picBanner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picBanner.Size = New System.Drawing.Size(489, 57)
        Me.picBanner.TabIndex = 10
        '
        'Image
        '
        Me.Image.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image.Image = CType(resources.GetObject("Image.Image"), System.Drawing.Image)
        Me.Image.Location = New System.Drawing.Point(392, 0)
        Me.Image.Name = "Image"
        Me.Image.Size = New System.Drawing.Size(63, 61)
        Me.Image.TabIndex = 0
        Me.Image.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(377, 33)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Text = "DFT Registration"
        Me.lblTitle.UseMnemonic = False
        '
        'fraLine
        '
        Me.fraLine.BackColor = System.Drawing.SystemColors.Control
        Me.fraLine.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraLine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLine.Location = New System.Drawing.Point(-12, 56)
        Me.fraLine.Name = "fraLine"
        Me.fraLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraLine.Size = New System.Drawing.Size(505, 5)
        Me.fraLine.TabIndex = 12
        Me.fraLine.TabStop = False
        '
        'cmdRegister
        '
        Me.cmdRegister.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRegister.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegister.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegister.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegister.Location = New System.Drawing.Point(192, 272)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegister.Size = New System.Drawing.Size(81, 25)
        Me.cmdRegister.TabIndex = 6
        Me.cmdRegister.Text = "Register"
        Me.cmdRegister.UseVisualStyleBackColor = False
        '
        'fraRegistrationCode
        '
        Me.fraRegistrationCode.BackColor = System.Drawing.SystemColors.Control
        Me.fraRegistrationCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraRegistrationCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRegistrationCode.Location = New System.Drawing.Point(8, 156)
        Me.fraRegistrationCode.Name = "fraRegistrationCode"
        Me.fraRegistrationCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraRegistrationCode.Size = New System.Drawing.Size(449, 5)
        Me.fraRegistrationCode.TabIndex = 8
        Me.fraRegistrationCode.TabStop = False
        '
        'lblWelcome
        '
        Me.lblWelcome.BackColor = System.Drawing.SystemColors.Control
        Me.lblWelcome.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWelcome.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWelcome.Location = New System.Drawing.Point(12, 72)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWelcome.Size = New System.Drawing.Size(445, 61)
        Me.lblWelcome.TabIndex = 9
        Me.lblWelcome.Text = "details...."
        Me.lblWelcome.UseMnemonic = False
        '
        'txtRegistration0
        '
        Me.txtRegistration0.AcceptsReturn = True
        Me.txtRegistration0.BackColor = System.Drawing.SystemColors.Window
        Me.txtRegistration0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRegistration0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegistration0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRegistration0.Location = New System.Drawing.Point(19, 193)
        Me.txtRegistration0.MaxLength = 4
        Me.txtRegistration0.Name = "txtRegistration0"
        Me.txtRegistration0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRegistration0.Size = New System.Drawing.Size(53, 20)
        Me.txtRegistration0.TabIndex = 0
        '
        'txtRegistration1
        '
        Me.txtRegistration1.AcceptsReturn = True
        Me.txtRegistration1.BackColor = System.Drawing.SystemColors.Window
        Me.txtRegistration1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRegistration1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegistration1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRegistration1.Location = New System.Drawing.Point(78, 193)
        Me.txtRegistration1.MaxLength = 4
        Me.txtRegistration1.Name = "txtRegistration1"
        Me.txtRegistration1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRegistration1.Size = New System.Drawing.Size(53, 20)
        Me.txtRegistration1.TabIndex = 1
        '
        'txtRegistration2
        '
        Me.txtRegistration2.AcceptsReturn = True
        Me.txtRegistration2.BackColor = System.Drawing.SystemColors.Window
        Me.txtRegistration2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRegistration2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegistration2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRegistration2.Location = New System.Drawing.Point(137, 193)
        Me.txtRegistration2.MaxLength = 4
        Me.txtRegistration2.Name = "txtRegistration2"
        Me.txtRegistration2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRegistration2.Size = New System.Drawing.Size(53, 20)
        Me.txtRegistration2.TabIndex = 2
        '
        'txtRegistration3
        '
        Me.txtRegistration3.AcceptsReturn = True
        Me.txtRegistration3.BackColor = System.Drawing.SystemColors.Window
        Me.txtRegistration3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRegistration3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegistration3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRegistration3.Location = New System.Drawing.Point(196, 193)
        Me.txtRegistration3.MaxLength = 4
        Me.txtRegistration3.Name = "txtRegistration3"
        Me.txtRegistration3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRegistration3.Size = New System.Drawing.Size(53, 20)
        Me.txtRegistration3.TabIndex = 3
        '
        'txtRegistration4
        '
        Me.txtRegistration4.AcceptsReturn = True
        Me.txtRegistration4.BackColor = System.Drawing.SystemColors.Window
        Me.txtRegistration4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRegistration4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegistration4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRegistration4.Location = New System.Drawing.Point(255, 193)
        Me.txtRegistration4.MaxLength = 4
        Me.txtRegistration4.Name = "txtRegistration4"
        Me.txtRegistration4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRegistration4.Size = New System.Drawing.Size(53, 20)
        Me.txtRegistration4.TabIndex = 4
        '
        'frmRegistration
        '
        Me.AcceptButton = Me.cmdRegister
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(467, 305)
        Me.Controls.Add(Me.cmdEvaluate)
        Me.Controls.Add(Me.picLabelContainer)
        Me.Controls.Add(Me.txtRegistration0)
        Me.Controls.Add(Me.txtRegistration1)
        Me.Controls.Add(Me.txtRegistration2)
        Me.Controls.Add(Me.txtRegistration3)
        Me.Controls.Add(Me.txtRegistration4)
        Me.Controls.Add(Me.cmdPasteCode)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.fraLine)
        Me.Controls.Add(Me.cmdRegister)
        Me.Controls.Add(Me.fraRegistrationCode)
        Me.Controls.Add(Me.lblWelcome)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegistration"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DFT Registration"
        Me.picLabelContainer.ResumeLayout(False)
        Me.picBanner.ResumeLayout(False)
        CType(Me.Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents txtRegistration0 As System.Windows.Forms.TextBox
    Public WithEvents txtRegistration1 As System.Windows.Forms.TextBox
    Public WithEvents txtRegistration2 As System.Windows.Forms.TextBox
    Public WithEvents txtRegistration3 As System.Windows.Forms.TextBox
    Public WithEvents txtRegistration4 As System.Windows.Forms.TextBox
#End Region
End Class
