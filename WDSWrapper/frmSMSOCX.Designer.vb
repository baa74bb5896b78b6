Option Strict Off
Option Explicit On
Partial Friend Class frmSMSOCX
    Inherits System.Windows.Forms.Form
    Public WithEvents SMSOCX As AxWirelessDevStudioDemo.AxCSMSOCX
    Public WithEvents chkBinary As System.Windows.Forms.CheckBox
    Public WithEvents cmdOptions As System.Windows.Forms.Button
    Public WithEvents cmdConnect As System.Windows.Forms.Button
    Public WithEvents cmdDisconnect As System.Windows.Forms.Button
    Public WithEvents cmdSend As System.Windows.Forms.Button
    Public WithEvents cmdMemories As System.Windows.Forms.Button
    Public WithEvents cmdDataWin As System.Windows.Forms.Button
    Public WithEvents lstEvents As System.Windows.Forms.ListBox
    Public WithEvents Label1 As System.Windows.Forms.Label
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
        Me.components = New System.ComponentModel.Container
        Me.SMSOCX = New AxWirelessDevStudioDemo.AxCSMSOCX
        Me.chkBinary = New System.Windows.Forms.CheckBox
        Me.cmdOptions = New System.Windows.Forms.Button
        Me.cmdConnect = New System.Windows.Forms.Button
        Me.cmdDisconnect = New System.Windows.Forms.Button
        Me.cmdSend = New System.Windows.Forms.Button
        Me.cmdMemories = New System.Windows.Forms.Button
        Me.cmdDataWin = New System.Windows.Forms.Button
        Me.lstEvents = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.SMSOCX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.ClientSize = New System.Drawing.Size(520, 330)
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Name = "frmSMSOCX"
        Me.SMSOCX.Location = New System.Drawing.Point(480, 8)
        Me.SMSOCX.Name = "SMSOCX"
        Me.SMSOCX.Size = New System.Drawing.Size(32, 32)
        Me.cmdOptions.Text = "GSM &options..."
        Me.cmdOptions.Location = New System.Drawing.Point(8, 8)
        Me.cmdOptions.Size = New System.Drawing.Size(105, 25)
        Me.cmdOptions.TabIndex = 0
        Me.cmdConnect.Text = "&Connect"
        Me.cmdConnect.Location = New System.Drawing.Point(118, 8)
        Me.cmdConnect.Size = New System.Drawing.Size(85, 25)
        Me.cmdConnect.TabIndex = 1
        Me.cmdDisconnect.Text = "&Disconnect"
        Me.cmdDisconnect.Location = New System.Drawing.Point(208, 8)
        Me.cmdDisconnect.Size = New System.Drawing.Size(85, 25)
        Me.cmdDisconnect.TabIndex = 2
        Me.chkBinary.Text = "&Binary mode"
        Me.chkBinary.Location = New System.Drawing.Point(308, 10)
        Me.chkBinary.Size = New System.Drawing.Size(120, 21)
        Me.chkBinary.TabIndex = 3
        Me.cmdSend.Text = "&Send SMS..."
        Me.cmdSend.Location = New System.Drawing.Point(8, 40)
        Me.cmdSend.Size = New System.Drawing.Size(105, 25)
        Me.cmdSend.TabIndex = 4
        Me.cmdMemories.Text = "&Memories..."
        Me.cmdMemories.Location = New System.Drawing.Point(118, 40)
        Me.cmdMemories.Size = New System.Drawing.Size(85, 25)
        Me.cmdMemories.TabIndex = 5
        Me.cmdDataWin.Text = "D&ata window..."
        Me.cmdDataWin.Location = New System.Drawing.Point(208, 40)
        Me.cmdDataWin.Size = New System.Drawing.Size(105, 25)
        Me.cmdDataWin.TabIndex = 6
        Me.Label1.Text = "Events:"
        Me.Label1.Location = New System.Drawing.Point(8, 76)
        Me.Label1.Size = New System.Drawing.Size(100, 17)
        Me.lstEvents.Location = New System.Drawing.Point(8, 96)
        Me.lstEvents.Size = New System.Drawing.Size(504, 225)
        Me.lstEvents.TabIndex = 7
        Me.Controls.Add(Me.SMSOCX)
        Me.Controls.Add(Me.cmdOptions)
        Me.Controls.Add(Me.cmdConnect)
        Me.Controls.Add(Me.cmdDisconnect)
        Me.Controls.Add(Me.chkBinary)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.cmdMemories)
        Me.Controls.Add(Me.cmdDataWin)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstEvents)
        CType(Me.SMSOCX, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
End Class
