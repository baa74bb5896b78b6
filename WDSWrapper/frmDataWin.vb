' Provides a data window whose text box writes each typed character straight to the modem control
' on frmSMSOCX. A shared default instance is created on demand, and the constructor registers
' itself as that instance when the getter is building it. Load and Closed set and clear
' prDataWinOpen, so other code can tell whether the window is open.
Option Strict Off
Option Explicit On
Partial Friend Class frmDataWin

    Private Shared m_vb6FormDefInstance As frmDataWin
    Private Shared m_InitializingDefInstance As Boolean

    Public Sub New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                ' The getter raises m_InitializingDefInstance before calling New, so the form
                ' under construction becomes the default instance.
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

    Public Shared Property DefInstance() As frmDataWin
        Get
            ' Closing the form disposes it, so the next access builds a fresh instance.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmDataWin()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmDataWin)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmDataWin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = AppName() & " - Data window"
        prDataWinOpen = True
    End Sub

    Private Sub frmDataWin_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        prDataWinOpen = False
    End Sub


    Private Sub txtSend_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSend.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        'UPGRADE_WARNING: On Error GoTo statement could not be removed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="09EACF98-EE64-498D-BE2A-2A1125DBBB8B"'
        On Error GoTo ErrorHandler
        ' Each keystroke is sent at once as a single character, with no buffering.
        frmSMSOCX.DefInstance.SMSOCX.ModemWrite(Chr(KeyAscii))
ErrorExit:
        GoTo EventExitSub
ErrorHandler:
        ' A failed write clears KeyAscii, so the key is swallowed and does not appear in the text
        ' box.
        KeyAscii = 0
        Beep()
        MsgBox(Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error " & Err.Number)
        Resume ErrorExit
EventExitSub:
        ' KeyAscii is zero only after an error, so keys that were written successfully still show
        ' in the box.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
