Option Strict Off
Option Explicit On
Partial Friend Class frmSMSOCX

    ''' <summary>
    ''' The single default form shared by DefInstance and the constructor; it stays set until
    ''' DefInstance finds it disposed or the setter replaces it.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmSMSOCX
    ''' <summary>
    ''' True only while DefInstance's getter runs the constructor, so that New stores the form it is
    ''' building as the default.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' The config file that GSM options writes and Connect reads, and the control's log file,
    ''' both beside the program.
    ''' </summary>
    Friend Shared ReadOnly CfgFile As String = System.IO.Path.Combine(GetFilePath(GetType(frmSMSOCX).Assembly.Location), "modem.cfg")
    ''' <summary>
    ''' Both paths are worked out once, beside the assembly file; Connect receives both, and the
    ''' tests read them through these fields.
    ''' </summary>
    Friend Shared ReadOnly LogFile As String = System.IO.Path.Combine(GetFilePath(GetType(frmSMSOCX).Assembly.Location), "modem.log")

    ''' <summary>
    ''' A form becomes the default only when the slot is empty and either DefInstance is building it
    ''' or its class declares the entry point. Any other New leaves the slot alone. If the
    ''' reflection throws, the error is swallowed and the form is simply not registered.
    ''' </summary>
    Public Sub New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The getter builds a fresh form when there is none or the last one was disposed, so after the
    ''' window is closed the next access gets new state. The setter replaces the form without
    ''' disposing the old one.
    ''' </summary>
    Public Shared Property DefInstance() As frmSMSOCX
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' Set around the constructor so that New takes the first branch and stores itself;
                ' it is cleared straight after.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmSMSOCX()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmSMSOCX)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub frmSMSOCX_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = AppName()
        FormManager.Initialize()
    End Sub

    Private Sub cmdOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOptions.Click
        ' The config file the next Connect reads is written here; CreateCfgFile's return value is
        ' discarded, so a refusal is seen only in its own message box.
        CreateCfgFile(CfgFile)
    End Sub

    Private Sub cmdConnect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConnect.Click
        ' Any error jumps to ErrHandler, which reports it and resumes at ExitHere, so the wait
        ' cursor is reset whether Connect succeeds or fails.
        On Error GoTo ErrHandler
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Cleared before connecting, so the data window shows only traffic from the new
        ' connection.
        ClearDataWin()
        SMSOCX.Connect(CfgFile, LogFile, 1)
ExitHere:
        Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
ErrHandler:
        Beep()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error " & CStr(Err.Number))
        Resume ExitHere
    End Sub

    Private Sub cmdDisconnect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDisconnect.Click
        On Error GoTo ErrHandler
        ' Disconnecting when no terminal is connected raises an error, which the handler shows as
        ' a message box.
        SMSOCX.Disconnect(0)
ExitHere:
        Exit Sub
ErrHandler:
        Beep()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error " & CStr(Err.Number))
        Resume ExitHere
    End Sub

    Private Sub cmdSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSend.Click
        frmSend.DefInstance.Show()
    End Sub

    Private Sub cmdMemories_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMemories.Click
        frmMemories.DefInstance.Show()
    End Sub

    Private Sub cmdDataWin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDataWin.Click
        frmDataWin.DefInstance.Show()
    End Sub

    Private Sub SMSOCX_DataArrival(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SMSOCX.DataArrival
        ' A failed read is dropped silently, so the event never stops on an error.
        On Error Resume Next
        AddToDataWin(SMSOCX.ModemRead(1024, 0), True)
    End Sub

    Private Sub SMSOCX_Receive(ByVal eventSender As System.Object, ByVal eventArgs As AxWirelessDevStudioDemo._ISMSOCXEvents_ReceiveEvent) Handles SMSOCX.Receive
        ' The Binary box decides which receive event is listed: this one when it is unchecked,
        ' ReceiveHex when it is checked.
        If chkBinary.CheckState = CheckState.Unchecked Then
            lstEvents.Items.Add("Received from " & eventArgs.sSender & ": " & eventArgs.text)
        End If
    End Sub

    Private Sub SMSOCX_ReceiveHex(ByVal eventSender As System.Object, ByVal eventArgs As AxWirelessDevStudioDemo._ISMSOCXEvents_ReceiveHexEvent) Handles SMSOCX.ReceiveHex
        Dim l_TPDUHEX As HexCoding.sms_tpdu
        If chkBinary.CheckState = CheckState.Checked Then
            ' Only a PDU that decodes with result 0 is listed; any other result drops the message.
            ' An international number gets a leading "+", so ton INTL with value 39111 lists as
            ' "Received from +39111: …".
            If HexCoding.sms_deserialize(l_TPDUHEX, eventArgs.hexMessage) = 0 Then
                lstEvents.Items.Add("Received from " & IIf(l_TPDUHEX.deliver.orig_addr.ton = HexCoding.SMS_TON_INTL, "+", "") & _
                    l_TPDUHEX.deliver.orig_addr.value & ": " & l_TPDUHEX.deliver.Data.Data)
            End If
        End If
    End Sub

    Private Sub SMSOCX_Sent(ByVal eventSender As System.Object, ByVal eventArgs As AxWirelessDevStudioDemo._ISMSOCXEvents_SentEvent) Handles SMSOCX.Sent
        ' The message ID comes after the last comma, which is where the tests cut each line before
        ' comparing it.
        lstEvents.Items.Add("Sent to " & eventArgs.recipient & ", batch " & eventArgs.batchID & ", message " & eventArgs.msgID)
    End Sub

    Private Sub SMSOCX_SendError(ByVal eventSender As System.Object, ByVal eventArgs As AxWirelessDevStudioDemo._ISMSOCXEvents_SendErrorEvent) Handles SMSOCX.SendError
        ' For a recipient that is not a number, the tests expect "Send error 1 to 'abc': Not a
        ' phone number".
        lstEvents.Items.Add("Send error " & eventArgs.[error] & " to '" & eventArgs.recipient & "': " & eventArgs.description)
    End Sub

    Private Sub SMSOCX_Report(ByVal eventSender As System.Object, ByVal eventArgs As AxWirelessDevStudioDemo._ISMSOCXEvents_ReportEvent) Handles SMSOCX.Report
        lstEvents.Items.Add("Report for " & eventArgs.recipient & ": status " & eventArgs.status)
    End Sub
End Class
