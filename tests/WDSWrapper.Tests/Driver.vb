Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as its user does: the main window shown and connected to the control's
''' stand-in, and each modal window that a step opens answered in turn.
''' </summary>
Friend Module Driver
    Private ReadOnly MessageBoxText As FieldInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm").GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)

    ''' <summary>
    ''' Runs a step, answering the topmost modal window, each time another one shows, with the
    ''' next answer (windows left over are cancelled). Returns what those windows said: a
    ''' message box's text, else the window's type name.
    ''' </summary>
    Function Answering(ByVal stepToRun As Action, ByVal ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim said As New List(Of String)
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim last As Form = Nothing
        Dim seen As Form = Nothing
        Dim poll As New Timer With {.Interval = 50}
        AddHandler poll.Tick,
            Sub()
                Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(o) o.Modal AndAlso o.Visible)
                ' A window is answered once it has stayed on top for two ticks, when the one
                ' answered before it has closed for good.
                Dim stable As Boolean = f Is seen
                seen = f
                If stable AndAlso f IsNot Nothing AndAlso f IsNot last Then
                    last = f
                    ' Mono would finalize the undisposed dialog at exit, after its owner is gone.
                    GC.SuppressFinalize(f)
                    said.Add(If(MessageBoxText.DeclaringType.IsInstanceOfType(f), CStr(MessageBoxText.GetValue(f)), f.GetType().Name))
                    ' Answered from the message queue, not inside this tick, so that a window the
                    ' answer opens in turn is answered too.
                    Dim answer As Action(Of Form) = If(pending.Count > 0, pending.Dequeue(), Press(DialogResult.Cancel))
                    f.BeginInvoke(Sub() answer(f))
                End If
            End Sub
        poll.Start()
        Try
            stepToRun()
        Finally
            poll.Dispose()
        End Try
        Return said
    End Function

    ''' <summary>
    ''' Closes a message box with the given answer.
    ''' </summary>
    Function Press(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>
    ''' Types text into an input box and presses its OK.
    ''' </summary>
    Function Typing(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of TextBox)().First().Text = text
                   f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Fills frmEntry and presses its OK.
    ''' </summary>
    Function Entry(ByVal name As String, ByVal address As String) As Action(Of Form)
        Return Sub(f)
                   Dim e As frmEntry = DirectCast(f, frmEntry)
                   e.txtName.Text = name
                   e.txtAddress.Text = address
                   e.cmdOK.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' The main window shown with every other window closed, a config file for COM1 reading
    ''' the given memory at startup, and the terminal freshly connected with an empty log and
    ''' an empty event list.
    ''' </summary>
    Function Connected(Optional ByVal memory As String = "", Optional ByVal binary As Boolean = False) As frmSMSOCX
        Dim main As frmSMSOCX = frmSMSOCX.DefInstance
        main.Show()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If f IsNot main Then Answering(AddressOf f.Close, Press(DialogResult.Yes))
        Next
        Try
            main.SMSOCX.Disconnect(0)
        Catch
        End Try
        File.Delete(frmSMSOCX.LogFile)
        Assert.Equal(0, CreateModemCfg(frmSMSOCX.CfgFile, "COM1", "", memory, False))
        main.chkBinary.Checked = binary
        main.lstEvents.Items.Clear()
        main.cmdConnect.PerformClick()
        Return main
    End Function

    ''' <summary>
    ''' The send window, opened from the main window.
    ''' </summary>
    Function SendWindow(ByVal main As frmSMSOCX) As frmSend
        main.cmdSend.PerformClick()
        Return frmSend.DefInstance
    End Function

    Function Log() As String
        Return File.ReadAllText(frmSMSOCX.LogFile)
    End Function

    Function Events(ByVal main As frmSMSOCX) As String()
        Return main.lstEvents.Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>
    ''' Raises a control's protected event method, as a key press or a double-click does.
    ''' </summary>
    Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {args})
    End Sub
End Module
