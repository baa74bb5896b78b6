Partial Class frmSend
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
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSend))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkUCS2 = New System.Windows.Forms.CheckBox
        Me.cmdClearQueue = New System.Windows.Forms.Button
        Me.cmdFlushQueue = New System.Windows.Forms.Button
        Me.cmdAddMessage = New System.Windows.Forms.Button
        Me.txtResult = New System.Windows.Forms.TextBox
        Me.cmdRepeat = New System.Windows.Forms.Button
        Me.txtSender = New System.Windows.Forms.TextBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.chkReqReport = New System.Windows.Forms.CheckBox
        Me.chkFlash = New System.Windows.Forms.CheckBox
        Me.txtRemaining = New System.Windows.Forms.TextBox
        Me.cmdSend = New System.Windows.Forms.Button
        Me.txtText = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.Line2 = New System.Windows.Forms.Label
        Me.lblQueued = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblRepetitionsLabel = New System.Windows.Forms.Label
        Me.lblRepetitions = New System.Windows.Forms.Label
        Me.lblSender = New System.Windows.Forms.Label
        Me.lblText = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'chkUCS2
        '
        Me.chkUCS2.BackColor = System.Drawing.SystemColors.Control
        Me.chkUCS2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUCS2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUCS2.Location = New System.Drawing.Point(232, 136)
        Me.chkUCS2.Name = "chkUCS2"
        Me.chkUCS2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUCS2.Size = New System.Drawing.Size(97, 17)
        Me.chkUCS2.TabIndex = 21
        Me.chkUCS2.Text = "Send as &UCS2"
        '
        'cmdClearQueue
        '
        Me.cmdClearQueue.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClearQueue.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearQueue.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClearQueue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearQueue.Location = New System.Drawing.Point(264, 168)
        Me.cmdClearQueue.Name = "cmdClearQueue"
        Me.cmdClearQueue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearQueue.Size = New System.Drawing.Size(57, 17)
        Me.cmdClearQueue.TabIndex = 20
        Me.cmdClearQueue.Text = "&Clear"
        '
        'cmdFlushQueue
        '
        Me.cmdFlushQueue.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFlushQueue.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFlushQueue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFlushQueue.Location = New System.Drawing.Point(200, 168)
        Me.cmdFlushQueue.Name = "cmdFlushQueue"
        Me.cmdFlushQueue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFlushQueue.Size = New System.Drawing.Size(57, 17)
        Me.cmdFlushQueue.TabIndex = 17
        Me.cmdFlushQueue.Text = "S&end"
        '
        'cmdAddMessage
        '
        Me.cmdAddMessage.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddMessage.Location = New System.Drawing.Point(8, 168)
        Me.cmdAddMessage.Name = "cmdAddMessage"
        Me.cmdAddMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddMessage.Size = New System.Drawing.Size(88, 17)
        Me.cmdAddMessage.TabIndex = 16
        Me.cmdAddMessage.Text = "A&dd to queue"
        '
        'txtResult
        '
        Me.txtResult.AcceptsReturn = True
        Me.txtResult.AutoSize = False
        Me.txtResult.BackColor = System.Drawing.SystemColors.Control
        Me.txtResult.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtResult.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtResult.Location = New System.Drawing.Point(8, 216)
        Me.txtResult.MaxLength = 0
        Me.txtResult.Multiline = True
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ReadOnly = True
        Me.txtResult.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtResult.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResult.Size = New System.Drawing.Size(313, 41)
        Me.txtResult.TabIndex = 14
        Me.txtResult.Text = ""
        '
        'cmdRepeat
        '
        Me.cmdRepeat.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRepeat.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRepeat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRepeat.Location = New System.Drawing.Point(248, 56)
        Me.cmdRepeat.Name = "cmdRepeat"
        Me.cmdRepeat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRepeat.Size = New System.Drawing.Size(73, 17)
        Me.cmdRepeat.TabIndex = 11
        Me.cmdRepeat.Text = "&Repeat"
        '
        'txtSender
        '
        Me.txtSender.AcceptsReturn = True
        Me.txtSender.AutoSize = False
        Me.txtSender.BackColor = System.Drawing.SystemColors.Window
        Me.txtSender.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSender.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSender.Location = New System.Drawing.Point(72, 104)
        Me.txtSender.MaxLength = 0
        Me.txtSender.Name = "txtSender"
        Me.txtSender.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSender.Size = New System.Drawing.Size(169, 20)
        Me.txtSender.TabIndex = 9
        Me.txtSender.Text = ""
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(248, 32)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(73, 17)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "&Close"
        '
        'chkReqReport
        '
        Me.chkReqReport.BackColor = System.Drawing.SystemColors.Control
        Me.chkReqReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReqReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReqReport.Location = New System.Drawing.Point(104, 136)
        Me.chkReqReport.Name = "chkReqReport"
        Me.chkReqReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReqReport.Size = New System.Drawing.Size(89, 17)
        Me.chkReqReport.TabIndex = 7
        Me.chkReqReport.Text = "&Status report"
        '
        'chkFlash
        '
        Me.chkFlash.BackColor = System.Drawing.SystemColors.Control
        Me.chkFlash.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFlash.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFlash.Location = New System.Drawing.Point(8, 136)
        Me.chkFlash.Name = "chkFlash"
        Me.chkFlash.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFlash.Size = New System.Drawing.Size(64, 17)
        Me.chkFlash.TabIndex = 6
        Me.chkFlash.Text = "&Flash"
        '
        'txtRemaining
        '
        Me.txtRemaining.AcceptsReturn = True
        Me.txtRemaining.AutoSize = False
        Me.txtRemaining.BackColor = System.Drawing.SystemColors.Window
        Me.txtRemaining.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRemaining.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRemaining.Location = New System.Drawing.Point(40, 72)
        Me.txtRemaining.MaxLength = 0
        Me.txtRemaining.Name = "txtRemaining"
        Me.txtRemaining.ReadOnly = True
        Me.txtRemaining.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRemaining.Size = New System.Drawing.Size(25, 20)
        Me.txtRemaining.TabIndex = 5
        Me.txtRemaining.Text = "160"
        '
        'cmdSend
        '
        Me.cmdSend.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSend.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSend.Location = New System.Drawing.Point(248, 8)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSend.Size = New System.Drawing.Size(73, 17)
        Me.cmdSend.TabIndex = 4
        Me.cmdSend.Text = "&Send"
        '
        'txtText
        '
        Me.txtText.AcceptsReturn = True
        Me.txtText.AutoSize = False
        Me.txtText.BackColor = System.Drawing.SystemColors.Window
        Me.txtText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtText.Location = New System.Drawing.Point(72, 32)
        Me.txtText.MaxLength = 160
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtText.Size = New System.Drawing.Size(169, 64)
        Me.txtText.TabIndex = 3
        Me.txtText.Text = ""
        '
        'txtAddress
        '
        Me.txtAddress.AcceptsReturn = True
        Me.txtAddress.AutoSize = False
        Me.txtAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress.Location = New System.Drawing.Point(72, 8)
        Me.txtAddress.MaxLength = 0
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress.Size = New System.Drawing.Size(169, 20)
        Me.txtAddress.TabIndex = 2
        Me.txtAddress.Text = ""
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(8, 160)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(312, 1)
        Me.Line2.TabIndex = 22
        '
        'lblQueued
        '
        Me.lblQueued.BackColor = System.Drawing.SystemColors.Control
        Me.lblQueued.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQueued.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQueued.Location = New System.Drawing.Point(144, 168)
        Me.lblQueued.Name = "lblQueued"
        Me.lblQueued.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQueued.Size = New System.Drawing.Size(40, 17)
        Me.lblQueued.TabIndex = 19
        Me.lblQueued.Text = "#"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(96, 168)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(57, 17)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Queued:"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(8, 192)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(312, 1)
        Me.Line1.TabIndex = 23
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(49, 17)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Result:"
        '
        'lblRepetitionsLabel
        '
        Me.lblRepetitionsLabel.BackColor = System.Drawing.SystemColors.Control
        Me.lblRepetitionsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRepetitionsLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRepetitionsLabel.Location = New System.Drawing.Point(256, 80)
        Me.lblRepetitionsLabel.Name = "lblRepetitionsLabel"
        Me.lblRepetitionsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRepetitionsLabel.Size = New System.Drawing.Size(57, 17)
        Me.lblRepetitionsLabel.TabIndex = 13
        Me.lblRepetitionsLabel.Text = "Repetitions:"
        '
        'lblRepetitions
        '
        Me.lblRepetitions.BackColor = System.Drawing.SystemColors.Control
        Me.lblRepetitions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRepetitions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRepetitions.Location = New System.Drawing.Point(256, 96)
        Me.lblRepetitions.Name = "lblRepetitions"
        Me.lblRepetitions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRepetitions.Size = New System.Drawing.Size(57, 17)
        Me.lblRepetitions.TabIndex = 12
        Me.lblRepetitions.Text = "#"
        '
        'lblSender
        '
        Me.lblSender.BackColor = System.Drawing.SystemColors.Control
        Me.lblSender.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSender.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSender.Location = New System.Drawing.Point(8, 104)
        Me.lblSender.Name = "lblSender"
        Me.lblSender.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSender.Size = New System.Drawing.Size(65, 17)
        Me.lblSender.TabIndex = 10
        Me.lblSender.Text = "Sender:"
        '
        'lblText
        '
        Me.lblText.BackColor = System.Drawing.SystemColors.Control
        Me.lblText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblText.Location = New System.Drawing.Point(8, 32)
        Me.lblText.Name = "lblText"
        Me.lblText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblText.Size = New System.Drawing.Size(65, 32)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "Text:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Address:"
        '
        'frmSend
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdClearQueue
        Me.ClientSize = New System.Drawing.Size(330, 262)
        Me.Controls.Add(Me.chkUCS2)
        Me.Controls.Add(Me.cmdClearQueue)
        Me.Controls.Add(Me.cmdFlushQueue)
        Me.Controls.Add(Me.cmdAddMessage)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.cmdRepeat)
        Me.Controls.Add(Me.txtSender)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.chkReqReport)
        Me.Controls.Add(Me.chkFlash)
        Me.Controls.Add(Me.txtRemaining)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.Line2)
        Me.Controls.Add(Me.lblQueued)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblRepetitionsLabel)
        Me.Controls.Add(Me.lblRepetitions)
        Me.Controls.Add(Me.lblSender)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 29)
        Me.Name = "frmSend"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub
	Public WithEvents chkUCS2 As System.Windows.Forms.CheckBox
    Public WithEvents cmdClearQueue As System.Windows.Forms.Button
    Public WithEvents cmdFlushQueue As System.Windows.Forms.Button
    Public WithEvents cmdAddMessage As System.Windows.Forms.Button
    Public WithEvents txtResult As System.Windows.Forms.TextBox
    Public WithEvents cmdRepeat As System.Windows.Forms.Button
    Public WithEvents txtSender As System.Windows.Forms.TextBox
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents chkReqReport As System.Windows.Forms.CheckBox
    Public WithEvents chkFlash As System.Windows.Forms.CheckBox
    Public WithEvents txtRemaining As System.Windows.Forms.TextBox
    Public WithEvents cmdSend As System.Windows.Forms.Button
    Public WithEvents txtText As System.Windows.Forms.TextBox
    Public WithEvents txtAddress As System.Windows.Forms.TextBox
    Public WithEvents Line2 As System.Windows.Forms.Label
    Public WithEvents lblQueued As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblRepetitionsLabel As System.Windows.Forms.Label
    Public WithEvents lblRepetitions As System.Windows.Forms.Label
    Public WithEvents lblSender As System.Windows.Forms.Label
    Public WithEvents lblText As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public ToolTip1 As System.Windows.Forms.ToolTip
#End Region 
End Class
