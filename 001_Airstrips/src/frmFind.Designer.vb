<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFind
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFind))
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.cmbSearchTypes = New System.Windows.Forms.ComboBox()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.ttOpen = New System.Windows.Forms.ToolTip(Me.components)
        Me.lvwAirstips = New ListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colAbbreviation = New System.Windows.Forms.ColumnHeader()
        Me.colLatitude = New System.Windows.Forms.ColumnHeader()
        Me.coLongitude = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(86, 14)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(180, 21)
        Me.txtSearch.TabIndex = 0
        '
        'btnFind
        '
        Me.btnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFind.Location = New System.Drawing.Point(423, 9)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(78, 26)
        Me.btnFind.TabIndex = 2
        Me.btnFind.Text = "Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'cmbSearchTypes
        '
        Me.cmbSearchTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSearchTypes.FormattingEnabled = True
        Me.cmbSearchTypes.Location = New System.Drawing.Point(272, 15)
        Me.cmbSearchTypes.Name = "cmbSearchTypes"
        Me.cmbSearchTypes.Size = New System.Drawing.Size(123, 21)
        Me.cmbSearchTypes.TabIndex = 1
        '
        'btnOpen
        '
        Me.btnOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen.Location = New System.Drawing.Point(322, 358)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(86, 26)
        Me.btnOpen.TabIndex = 4
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(414, 358)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 26)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(11, 17)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(63, 13)
        Me.lblSearch.TabIndex = 6
        Me.lblSearch.Text = "Search For:"
        '
        'ttOpen
        '
        Me.ttOpen.IsBalloon = True
        Me.ttOpen.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'lvwAirstips
        '
        Me.lvwAirstips.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwAirstips.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colAbbreviation, Me.colLatitude, Me.coLongitude})
        Me.lvwAirstips.FullRowSelect = True
        Me.lvwAirstips.Location = New System.Drawing.Point(12, 51)
        Me.lvwAirstips.MultiSelect = False
        Me.lvwAirstips.Name = "lvwAirstips"
        Me.lvwAirstips.Size = New System.Drawing.Size(489, 297)
        Me.lvwAirstips.TabIndex = 3
        Me.lvwAirstips.UseCompatibleStateImageBehavior = False
        Me.lvwAirstips.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 151
        '
        'colAbbreviation
        '
        Me.colAbbreviation.Text = "Abbreviation"
        Me.colAbbreviation.Width = 85
        '
        'colLatitude
        '
        Me.colLatitude.Text = "Latitude"
        Me.colLatitude.Width = 95
        '
        'coLongitude
        '
        Me.coLongitude.Text = "Longitude"
        Me.coLongitude.Width = 104
        '
        'frmFind
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(513, 392)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.cmbSearchTypes)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.lvwAirstips)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFind"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Find"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents cmbSearchTypes As System.Windows.Forms.ComboBox
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAbbreviation As System.Windows.Forms.ColumnHeader
    Friend WithEvents coLongitude As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLatitude As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents ttOpen As System.Windows.Forms.ToolTip
    Friend WithEvents lvwAirstips As ListView
End Class
