Option Strict Off
Option Explicit On
Partial Friend Class frmDataWin
    Inherits System.Windows.Forms.Form
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents txtSend As System.Windows.Forms.TextBox
    Public WithEvents txtRecv As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public ToolTip1 As System.Windows.Forms.ToolTip
    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDataWin))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip1.Active = True
        Me.cmdClose = New System.Windows.Forms.Button
        Me.txtSend = New System.Windows.Forms.TextBox
        Me.txtRecv = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ClientSize = New System.Drawing.Size(604, 325)
        Me.Location = New System.Drawing.Point(3, 28)
        Me.Icon = CType(resources.GetObject("frmDataWin.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmDataWin"
        Me.cmdClose.TextAlign = CType(System.Drawing.ContentAlignment.MiddleCenter, System.Drawing.ContentAlignment)
        Me.CancelButton = Me.cmdClose
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.Size = New System.Drawing.Size(65, 25)
        Me.cmdClose.Location = New System.Drawing.Point(536, 32)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.CausesValidation = True
        Me.cmdClose.Enabled = True
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.TabStop = True
        Me.cmdClose.Name = "cmdClose"
        Me.txtSend.AutoSize = False
        Me.txtSend.Size = New System.Drawing.Size(521, 121)
        Me.txtSend.Location = New System.Drawing.Point(8, 192)
        Me.txtSend.Multiline = True
        Me.txtSend.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSend.WordWrap = False
        Me.txtSend.TabIndex = 1
        Me.txtSend.AcceptsReturn = True
        Me.txtSend.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSend.BackColor = System.Drawing.SystemColors.Window
        Me.txtSend.CausesValidation = True
        Me.txtSend.Enabled = True
        Me.txtSend.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSend.HideSelection = True
        Me.txtSend.ReadOnly = False
        Me.txtSend.MaxLength = 0
        Me.txtSend.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSend.TabStop = True
        Me.txtSend.Visible = True
        Me.txtSend.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtSend.Name = "txtSend"
        Me.txtRecv.AutoSize = False
        Me.txtRecv.Size = New System.Drawing.Size(521, 121)
        Me.txtRecv.Location = New System.Drawing.Point(8, 32)
        Me.txtRecv.ReadOnly = True
        Me.txtRecv.Multiline = True
        Me.txtRecv.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtRecv.WordWrap = False
        Me.txtRecv.TabIndex = 0
        Me.txtRecv.AcceptsReturn = True
        Me.txtRecv.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRecv.BackColor = System.Drawing.SystemColors.Window
        Me.txtRecv.CausesValidation = True
        Me.txtRecv.Enabled = True
        Me.txtRecv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRecv.HideSelection = True
        Me.txtRecv.MaxLength = 0
        Me.txtRecv.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRecv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRecv.TabStop = True
        Me.txtRecv.Visible = True
        Me.txtRecv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtRecv.Name = "txtRecv"
        Me.Label2.Text = "Sent data:"
        Me.Label2.Size = New System.Drawing.Size(89, 17)
        Me.Label2.Location = New System.Drawing.Point(8, 176)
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
        Me.Label1.Text = "Received data:"
        Me.Label1.Size = New System.Drawing.Size(89, 17)
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.TabIndex = 2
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
        Me.Controls.Add(cmdClose)
        Me.Controls.Add(txtSend)
        Me.Controls.Add(txtRecv)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Label1)
    End Sub
End Class
