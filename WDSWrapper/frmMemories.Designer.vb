Partial Friend Class frmMemories
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents cmdNew As System.Windows.Forms.Button
	Public WithEvents cmdDelete As System.Windows.Forms.Button
	Public WithEvents lstMemEntries As System.Windows.Forms.ListBox
	Public WithEvents cmbMemories As System.Windows.Forms.ComboBox
	Public WithEvents lblEntries As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager
		resources = New System.Resources.ResourceManager(GetType(frmMemories))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.ToolTip1.Active = True
		Me.cmdNew = New System.Windows.Forms.Button
		Me.cmdDelete = New System.Windows.Forms.Button
		Me.lstMemEntries = New System.Windows.Forms.ListBox
		Me.cmbMemories = New System.Windows.Forms.ComboBox
		Me.lblEntries = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Text = "Form1"
		Me.ClientSize = New System.Drawing.Size(399, 284)
		Me.Location = New System.Drawing.Point(4, 29)
		Me.Icon = CType(resources.GetObject("frmMemories.Icon"), System.Drawing.Icon)
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.MaximizeBox = True
		Me.MinimizeBox = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmMemories"
		Me.cmdNew.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdNew.Text = "&New"
		Me.cmdNew.Size = New System.Drawing.Size(65, 25)
		Me.cmdNew.Location = New System.Drawing.Point(328, 72)
		Me.cmdNew.TabIndex = 5
		Me.cmdNew.BackColor = System.Drawing.SystemColors.Control
		Me.cmdNew.CausesValidation = True
		Me.cmdNew.Enabled = True
		Me.cmdNew.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNew.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNew.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNew.TabStop = True
		Me.cmdNew.Name = "cmdNew"
		Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdDelete.Text = "&Delete"
		Me.cmdDelete.Size = New System.Drawing.Size(65, 25)
		Me.cmdDelete.Location = New System.Drawing.Point(328, 104)
		Me.cmdDelete.TabIndex = 4
		Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDelete.CausesValidation = True
		Me.cmdDelete.Enabled = True
		Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDelete.TabStop = True
		Me.cmdDelete.Name = "cmdDelete"
		Me.lstMemEntries.Size = New System.Drawing.Size(305, 160)
		Me.lstMemEntries.Location = New System.Drawing.Point(8, 72)
		Me.lstMemEntries.TabIndex = 2
		Me.lstMemEntries.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lstMemEntries.BackColor = System.Drawing.SystemColors.Window
		Me.lstMemEntries.CausesValidation = True
		Me.lstMemEntries.Enabled = True
		Me.lstMemEntries.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstMemEntries.IntegralHeight = True
		Me.lstMemEntries.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstMemEntries.SelectionMode = System.Windows.Forms.SelectionMode.One
		Me.lstMemEntries.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstMemEntries.Sorted = False
		Me.lstMemEntries.TabStop = True
		Me.lstMemEntries.Visible = True
		Me.lstMemEntries.MultiColumn = False
		Me.lstMemEntries.Name = "lstMemEntries"
		Me.cmbMemories.Size = New System.Drawing.Size(185, 20)
		Me.cmbMemories.Location = New System.Drawing.Point(128, 16)
		Me.cmbMemories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbMemories.TabIndex = 0
		Me.cmbMemories.BackColor = System.Drawing.SystemColors.Window
		Me.cmbMemories.CausesValidation = True
		Me.cmbMemories.Enabled = True
		Me.cmbMemories.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbMemories.IntegralHeight = True
		Me.cmbMemories.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbMemories.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbMemories.Sorted = False
		Me.cmbMemories.TabStop = True
		Me.cmbMemories.Visible = True
		Me.cmbMemories.Name = "cmbMemories"
		Me.lblEntries.Text = "#"
		Me.lblEntries.Size = New System.Drawing.Size(193, 17)
		Me.lblEntries.Location = New System.Drawing.Point(128, 56)
		Me.lblEntries.TabIndex = 6
		Me.lblEntries.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblEntries.BackColor = System.Drawing.SystemColors.Control
		Me.lblEntries.Enabled = True
		Me.lblEntries.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblEntries.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblEntries.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblEntries.UseMnemonic = True
		Me.lblEntries.Visible = True
		Me.lblEntries.AutoSize = False
		Me.lblEntries.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblEntries.Name = "lblEntries"
		Me.Label2.Text = "Entries:"
		Me.Label2.Size = New System.Drawing.Size(113, 17)
		Me.Label2.Location = New System.Drawing.Point(8, 56)
		Me.Label2.TabIndex = 3
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Enabled = True
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.UseMnemonic = True
		Me.Label2.Visible = True
		Me.Label2.AutoSize = False
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label2.Name = "Label2"
		Me.Label1.Text = "Available memories"
		Me.Label1.Size = New System.Drawing.Size(105, 17)
		Me.Label1.Location = New System.Drawing.Point(8, 16)
		Me.Label1.TabIndex = 1
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Enabled = True
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.UseMnemonic = True
		Me.Label1.Visible = True
		Me.Label1.AutoSize = False
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label1.Name = "Label1"
		Me.Controls.Add(cmdNew)
		Me.Controls.Add(cmdDelete)
		Me.Controls.Add(lstMemEntries)
		Me.Controls.Add(cmbMemories)
		Me.Controls.Add(lblEntries)
		Me.Controls.Add(Label2)
		Me.Controls.Add(Label1)
	End Sub
#End Region 
End Class
