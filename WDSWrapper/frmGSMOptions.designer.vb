Partial Class frmGSMOptions
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGSMOptions))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.ToolTip1.Active = True
		Me.chkDeleteAtStartup = New System.Windows.Forms.CheckBox
		Me.cmbMem = New System.Windows.Forms.ComboBox
		Me.cmdOK = New System.Windows.Forms.Button
		Me.txtPIN = New System.Windows.Forms.TextBox
		Me.cmbPort = New System.Windows.Forms.ComboBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblMsg = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Form1"
		Me.ClientSize = New System.Drawing.Size(448, 213)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Font = New System.Drawing.Font("Verdana", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("frmGSMOptions.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmGSMOptions"
		Me.chkDeleteAtStartup.Text = "Delete the messages from the terminal at connect time"
		Me.chkDeleteAtStartup.Size = New System.Drawing.Size(345, 17)
		Me.chkDeleteAtStartup.Location = New System.Drawing.Point(8, 192)
		Me.chkDeleteAtStartup.TabIndex = 8
		Me.chkDeleteAtStartup.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkDeleteAtStartup.BackColor = System.Drawing.SystemColors.Control
		Me.chkDeleteAtStartup.CausesValidation = True
		Me.chkDeleteAtStartup.Enabled = True
		Me.chkDeleteAtStartup.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDeleteAtStartup.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDeleteAtStartup.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDeleteAtStartup.Appearance = System.Windows.Forms.Appearance.Normal
		Me.chkDeleteAtStartup.TabStop = True
		Me.chkDeleteAtStartup.CheckState = System.Windows.Forms.CheckState.Unchecked
		Me.chkDeleteAtStartup.Visible = True
		Me.chkDeleteAtStartup.Name = "chkDeleteAtStartup"
		Me.cmbMem.Size = New System.Drawing.Size(305, 20)
		Me.cmbMem.Location = New System.Drawing.Point(136, 160)
		Me.cmbMem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbMem.TabIndex = 6
		Me.cmbMem.BackColor = System.Drawing.SystemColors.Window
		Me.cmbMem.CausesValidation = True
		Me.cmbMem.Enabled = True
		Me.cmbMem.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbMem.IntegralHeight = True
		Me.cmbMem.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbMem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbMem.Sorted = False
		Me.cmbMem.TabStop = True
		Me.cmbMem.Visible = True
		Me.cmbMem.Name = "cmbMem"
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdOK.Text = "&OK"
		Me.AcceptButton = Me.cmdOK
		Me.cmdOK.Size = New System.Drawing.Size(81, 21)
		Me.cmdOK.Location = New System.Drawing.Point(360, 192)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.CausesValidation = True
		Me.cmdOK.Enabled = True
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.TabStop = True
		Me.cmdOK.Name = "cmdOK"
		Me.txtPIN.AutoSize = False
		Me.txtPIN.Size = New System.Drawing.Size(81, 19)
		Me.txtPIN.Location = New System.Drawing.Point(360, 133)
		Me.txtPIN.TabIndex = 3
		Me.txtPIN.AcceptsReturn = True
		Me.txtPIN.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtPIN.BackColor = System.Drawing.SystemColors.Window
		Me.txtPIN.CausesValidation = True
		Me.txtPIN.Enabled = True
		Me.txtPIN.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPIN.HideSelection = True
		Me.txtPIN.ReadOnly = False
		Me.txtPIN.Maxlength = 0
		Me.txtPIN.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPIN.MultiLine = False
		Me.txtPIN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPIN.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txtPIN.TabStop = True
		Me.txtPIN.Visible = True
		Me.txtPIN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtPIN.Name = "txtPIN"
		Me.cmbPort.Size = New System.Drawing.Size(81, 20)
		Me.cmbPort.Location = New System.Drawing.Point(136, 131)
		Me.cmbPort.TabIndex = 1
		Me.cmbPort.Text = "cmbPort"
		Me.cmbPort.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPort.CausesValidation = True
		Me.cmbPort.Enabled = True
		Me.cmbPort.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPort.IntegralHeight = True
		Me.cmbPort.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPort.Sorted = False
		Me.cmbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
		Me.cmbPort.TabStop = True
		Me.cmbPort.Visible = True
		Me.cmbPort.Name = "cmbPort"
		Me.Label3.Text = "Read messages from:"
		Me.Label3.Size = New System.Drawing.Size(129, 17)
		Me.Label3.Location = New System.Drawing.Point(8, 165)
		Me.Label3.TabIndex = 7
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Enabled = True
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.UseMnemonic = True
		Me.Label3.Visible = True
		Me.Label3.AutoSize = False
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label3.Name = "Label3"
		Me.lblMsg.Font = New System.Drawing.Font("Verdana", 8.4!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMsg.Size = New System.Drawing.Size(433, 113)
		Me.lblMsg.Location = New System.Drawing.Point(8, 8)
		Me.lblMsg.TabIndex = 5
		Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
		Me.lblMsg.Enabled = True
		Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMsg.UseMnemonic = True
		Me.lblMsg.Visible = True
		Me.lblMsg.AutoSize = False
		Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblMsg.Name = "lblMsg"
		Me.Label2.Text = "SIM PIN:"
		Me.Label2.Size = New System.Drawing.Size(57, 17)
		Me.Label2.Location = New System.Drawing.Point(304, 136)
		Me.Label2.TabIndex = 2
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
		Me.Label1.Text = "COM port:"
		Me.Label1.Size = New System.Drawing.Size(89, 17)
		Me.Label1.Location = New System.Drawing.Point(8, 136)
		Me.Label1.TabIndex = 0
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
		Me.Controls.Add(chkDeleteAtStartup)
		Me.Controls.Add(cmbMem)
		Me.Controls.Add(cmdOK)
		Me.Controls.Add(txtPIN)
		Me.Controls.Add(cmbPort)
		Me.Controls.Add(Label3)
		Me.Controls.Add(lblMsg)
		Me.Controls.Add(Label2)
		Me.Controls.Add(Label1)
	End Sub
	Public WithEvents chkDeleteAtStartup As System.Windows.Forms.CheckBox
	Public WithEvents cmbMem As System.Windows.Forms.ComboBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents txtPIN As System.Windows.Forms.TextBox
	Public WithEvents cmbPort As System.Windows.Forms.ComboBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblMsg As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
#End Region 
End Class
