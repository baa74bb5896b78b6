' Collects the GSM terminal settings (COM port, message storage code, SIM PIN and the
' delete-at-startup choice) and, on a validated OK, writes them into the General module. Load
' fills the two lists and the instructions and clears the OK flag. OK sets the flag before
' closing, and the Closed handler reads it: any close without it marks configuration creation as
' cancelled. A shared default instance is created lazily and recreated once disposed.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmGSMOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to False on every Load and to True only after OK passes all checks; the Closed handler
    ''' decides cancellation from it.
    ''' </summary>
    Private prOkPressed As Boolean
    Public ToolTip1 As System.Windows.Forms.ToolTip

    Public Sub New()
        MyBase.New()
        ' The first instance becomes the default when DefInstance is building it, or when this
        ' form's type declares the assembly entry point; any error during that check is ignored.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    ' For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmGSMOptions
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmGSMOptions
        Get
            ' The flag is raised around construction so the constructor stores the new instance
            ' itself.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmGSMOptions()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmGSMOptions)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    '****************************************************************************
    '****************************************************************************
    '**                          EVENT PROCEDURES                              
    '**                                                                        
    '****************************************************************************
    '****************************************************************************

    ' &&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&
    ' Close form on OK click only if input is 
    ' complete and correct

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Dim strMemory As String ' Current memory location setting

        ' From here on, a runtime error moves on to the next statement instead of stopping the
        ' handler.
        On Error Resume Next

        ' An empty port keeps the form open and stores nothing.
        If VB.Len(cmbPort.Text) = 0 Then
            Beep()
            MsgBox("COM port not provided", MsgBoxStyle.Critical, " ")
            Exit Sub
        End If

        ' Chose message storage location

        Select Case cmbMem.SelectedIndex
            Case 0 ' SIM Memory
                strMemory = "SM"
            Case 1 ' Terminale Memory
                strMemory = "ME"
            Case 2 ' Terminale + SIM Memory
                strMemory = "MT"
            ' SelectedIndex is -1 when nothing is selected, so Memory is stored as an empty
            ' string.
            Case Else ' nothing is chosen
                strMemory = ""
        End Select

        ' Chose SIM PIN
        If VB.Len(txtPIN.Text) = 0 Then
            ' Answering No leaves the form open with nothing stored; Yes continues with an empty
            ' SimPin.
            If MsgBox("The SIM PIN was not provided. This is allowed " & _
                "only if the SIM has no PIN. Continue?", MsgBoxStyle.YesNo, _
                " ") = MsgBoxResult.No Then Exit Sub
        End If

        ' Hand over values to other software modules
        General.ComPort = cmbPort.Text
        General.Memory = strMemory
        General.SimPin = txtPIN.Text
        ' Only Unchecked gives False; Checked and Indeterminate both give True.
        If chkDeleteAtStartup.CheckState = System.Windows.Forms.CheckState.Unchecked Then General.DeleteMsgAtStartup = False _
        Else General.DeleteMsgAtStartup = True

        ' This must come before Close, because the Closed handler reads it while the form closes.
        prOkPressed = True

        Me.Close()
    End Sub

    Private Sub frmGSMOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = General.AppName

        ' Clearing first stops a repeated Load from adding the entries twice.
        cmbPort.Items.Clear()
        cmbPort.Items.Add("COM1")
        cmbPort.Items.Add("COM2")
        cmbPort.Items.Add("COM3")
        cmbPort.Items.Add("COM4")

        cmbMem.Items.Clear()
        cmbMem.Items.Add("SIM Memory")
        cmbMem.Items.Add("Terminale Memory")
        cmbMem.Items.Add("Terminale + SIM Memory")

        Dim strText As String

        strText = "If the GSM/GPRS terminal is not connected yet, connect " & _
                    "it now." & vbNewLine
        strText = strText & "Fill in the COM port and SIM PIN fields (keep " & _
                    "the latter empty 'IF AND ONLY IF' the PIN is disabled)." & _
                    vbNewLine

        lblMsg.Text = strText

        ' Reset on each Load so a reused instance does not keep an earlier OK.
        prOkPressed = False

    End Sub

    Private Sub frmGSMOptions_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Closing by any other route, such as the window's close box, sets the flag; nothing here
        ' sets it back to False.
        If prOkPressed = False Then CreateCfgFileCancelled = True
    End Sub

    ' &&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&
    ' If a non-number key is pressed

    Private Sub txtPIN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPIN.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Only digits (48–57) and backspace (8) pass; for example "A" (65) becomes 0 and is marked
        ' handled, so the text box drops it.
        If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> 8 Then KeyAscii = 0
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

End Class
