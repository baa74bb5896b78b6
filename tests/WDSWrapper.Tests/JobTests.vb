''' <summary>
''' One test for each job of the program, run from its main window against the control's
''' stand-in.
''' </summary>
Public Class JobTests
    <Fact>
    Public Sub StartShowsTheMainWindow()
        ' New makes the first instance the default only for the entry point's class, so this must
        ' hold for DefInstance to return the started form.
        Assert.Same(GetType(frmSMSOCX), GetType(frmSMSOCX).Assembly.EntryPoint.DeclaringType)
        Dim main As frmSMSOCX = frmSMSOCX.DefInstance
        main.Show()
        Assert.True(main.Visible)
        ' The caption is the assembly title, read through AppName on Load.
        Assert.Equal("WDS Wrapper", main.Text)
    End Sub

    <Fact>
    Public Sub GsmOptionsWriteTheConfigFile()
        Dim main As frmSMSOCX = Connected()
        ' Deleted after Connected rewrote it, so the assertions below see only what the dialog
        ' writes.
        File.Delete(frmSMSOCX.CfgFile)
        Answering(AddressOf main.cmdOptions.PerformClick,
            Sub(f)
                Dim o As frmGSMOptions = DirectCast(f, frmGSMOptions)
                o.cmbPort.Text = "COM3"
                ' Index 1 is the memory that the assertion at the end expects to be written as
                ' "ME".
                o.cmbMem.SelectedIndex = 1
                o.txtPIN.Text = "1234"
                o.chkDeleteAtStartup.Checked = True
                o.cmdOK.PerformClick()
            End Sub)
        Dim cfg As String = File.ReadAllText(frmSMSOCX.CfgFile)
        Assert.Contains("device = ""COM3""", cfg)
        Assert.Contains("pin = 1234", cfg)
        Assert.Contains("read_messages_on_startup = ""ME""", cfg)
        ' The ticked delete box is written as 1, not as a word.
        Assert.Contains("delete_messages_on_startup = 1", cfg)
    End Sub

    <Fact>
    Public Sub ConnectAndDisconnectTheTerminal()
        Dim main As frmSMSOCX = Connected()
        ' Connected deleted the log before clicking Connect, so this line comes from the
        ' connection just made.
        Assert.Contains("Connected to COM1", Log())
        main.cmdDisconnect.PerformClick()
        Assert.Contains("Disconnected", Log())
        ' Disconnecting a second time raises an error, which frmSMSOCX shows as a message box;
        ' here it is answered with OK.
        Assert.Equal({"Terminal not connected"}, Answering(AddressOf main.cmdDisconnect.PerformClick, Press(DialogResult.OK)))
    End Sub

    <Fact>
    Public Sub SendNowInTextModeToSeveralRecipients()
        Dim main As frmSMSOCX = Connected()
        Dim send As frmSend = SendWindow(main)
        ' A slash separates the recipients, and each one is sent as written, "+" included.
        send.txtAddress.Text = "111/+39222"
        send.txtText.Text = "Hello there"
        send.chkFlash.Checked = True
        send.cmdSend.PerformClick()
        ' The batch ID is whatever stands between the first two single quotes of the result text.
        Dim batch As String = send.txtResult.Text.Split("'"c)(1)
        Assert.Equal("Message(s) sent successfully. Batch ID: '" & batch & "'", send.txtResult.Text)
        Assert.Contains("Sent batch " & batch & " message", Log())
        Assert.Contains("to 111 (flash): Hello there", Log())
        Assert.Contains("to +39222 (flash): Hello there", Log())
        ' Each event line is cut at its last comma, dropping the message ID so that only the
        ' recipient and batch are compared.
        Assert.Equal({"Sent to 111, batch " & batch, "Sent to +39222, batch " & batch}, Events(main).Select(Function(e) e.Substring(0, e.LastIndexOf(","))))
    End Sub

    <Fact>
    Public Sub SendNowInBinaryModeWithSenderAndReport()
        ' With Binary ticked, the send window offers a sender field.
        Dim main As frmSMSOCX = Connected(binary:=True)
        Dim send As frmSend = SendWindow(main)
        Assert.True(send.txtSender.Visible)
        send.txtAddress.Text = "+39111/222"
        send.txtSender.Text = "Shop"
        ' "{" and "€" are GSM extension characters, and the log still shows them as typed.
        send.txtText.Text = "Price {10€}"
        send.chkUCS2.Checked = False
        send.chkReqReport.Checked = True
        send.cmdSend.PerformClick()
        Assert.Contains("to +39111 from Shop (report requested): Price {10€}", Log())
        Assert.Contains("to 222 from Shop (report requested): Price {10€}", Log())
        ' The requested status report comes back as an event with status 0.
        Assert.Contains("Report for 222: status 0", Events(main))
        ' Greek text is sent and logged as typed even though UCS2 was unticked before the first
        ' send.
        send.txtText.Text = "Ωμέγα"
        send.cmdSend.PerformClick()
        Assert.Contains("to 222 from Shop (report requested): Ωμέγα", Log())
    End Sub

    <Fact>
    Public Sub QueueAddFlushAndClear()
        Dim main As frmSMSOCX = Connected()
        Dim send As frmSend = SendWindow(main)
        send.txtAddress.Text = "111"
        send.txtText.Text = "First"
        ' Adding to the queue answers with a message box that gives the message's place in the
        ' queue.
        Assert.Equal({"Message 1 inserted"}, Answering(AddressOf send.cmdAddMessage.PerformClick, Press(DialogResult.OK)))
        ' Binary mode is switched between the two additions, and both messages are still flushed
        ' below.
        main.chkBinary.Checked = True
        send.txtAddress.Text = "222"
        send.txtText.Text = "Second"
        Answering(AddressOf send.cmdAddMessage.PerformClick, Press(DialogResult.OK))
        Assert.Equal("2", send.lblQueued.Text)
        ' Nothing goes out before the flush.
        Assert.DoesNotContain("Sent", Log())
        send.cmdFlushQueue.PerformClick()
        Assert.Contains("to 111: First", Log())
        Assert.Contains("to 222: Second", Log())
        send.cmdClearQueue.PerformClick()
        Assert.Contains("Queue cleared", Log())
        Assert.Equal("0", send.lblQueued.Text)
        send.txtAddress.Text = "333"
        send.txtText.Text = "Third"
        Answering(AddressOf send.cmdAddMessage.PerformClick, Press(DialogResult.OK))
        ' Closing with a message still queued asks first: No keeps the window open, and Yes
        ' disposes it and clears the queue, which is why the log then ends with "Queue cleared".
        Answering(AddressOf send.Close, Press(DialogResult.No))
        Assert.True(send.Visible)
        Answering(AddressOf send.Close, Press(DialogResult.Yes))
        Assert.True(send.IsDisposed)
        Assert.EndsWith("Queue cleared" & Environment.NewLine, Log())
    End Sub

    <Fact>
    Public Sub RepeatSendsTheMessageNTimes()
        Dim main As frmSMSOCX = Connected()
        Dim send As frmSend = SendWindow(main)
        send.txtAddress.Text = "111"
        send.txtText.Text = "Again"
        ' The answers are taken in order: the input box gets "3", the confirmation gets Yes, and
        ' the last box gets OK. said(1) is therefore the confirmation's text.
        Dim said As List(Of String) = Answering(AddressOf send.cmdRepeat.PerformClick, Typing("3"), Press(DialogResult.Yes), Press(DialogResult.OK))
        Assert.Equal("You are going to send 3 messages. Continue?", said(1))
        ' Splitting on the line gives one more piece than there are occurrences, so 4 pieces means
        ' 3 sends.
        Assert.Equal(3, Log().Split({"to 111: Again"}, StringSplitOptions.None).Length - 1)
    End Sub

    <Fact>
    Public Sub TextCounterFollowsTheAlphabet()
        Dim send As frmSend = SendWindow(Connected())
        send.txtText.Text = "Hello"
        Assert.Equal("Text (ANSI):", send.lblText.Text)
        ' Five ANSI characters leave 155 of 160.
        Assert.Equal("155", send.txtRemaining.Text)
        Assert.False(send.chkUCS2.Checked)
        send.txtText.Text = "Ωμέγα"
        Assert.Equal("Text (UCS2):", send.lblText.Text)
        ' The same five characters in UCS2 leave 65 of 70.
        Assert.Equal("65", send.txtRemaining.Text)
        ' Text outside ANSI switches the label and ticks UCS2 without the user doing either.
        Assert.True(send.chkUCS2.Checked)
    End Sub

    <Fact>
    Public Sub MemoriesListNewEditAndDeleteEntries()
        Dim main As frmSMSOCX = Connected()
        main.cmdMemories.PerformClick()
        Dim memories As frmMemories = frmMemories.DefInstance
        ' Exactly the two memories SM and ME are offered, in that order.
        Assert.Equal({"SM", "ME"}, memories.cmbMemories.Items.Cast(Of String)())
        Assert.Equal("Used: 0, Total: 10", memories.lblEntries.Text)
        Answering(AddressOf memories.cmdNew.PerformClick, Entry("Bob", "123"))
        Assert.Equal({"1: 'Bob', '123'"}, memories.lstMemEntries.Items.Cast(Of String)())
        memories.lstMemEntries.SelectedIndex = 0
        ' A double-click edits the selected entry, so index 0 is selected first; Raise calls the
        ' protected OnDoubleClick.
        Answering(Sub() Raise(memories.lstMemEntries, "OnDoubleClick", EventArgs.Empty), Entry("Bob", "456"))
        Assert.Equal({"1: 'Bob', '456'"}, memories.lstMemEntries.Items.Cast(Of String)())
        memories.lstMemEntries.SelectedIndex = 0
        memories.cmdDelete.PerformClick()
        Assert.Empty(memories.lstMemEntries.Items)
        ' After the delete the used count returns to 0.
        Assert.Equal("Used: 0, Total: 10", memories.lblEntries.Text)
    End Sub

    <Fact>
    Public Sub DataWindowTalksToTheTerminal()
        Dim main As frmSMSOCX = Connected()
        main.cmdDataWin.PerformClick()
        Dim data As frmDataWin = frmDataWin.DefInstance
        ' Each character arrives as its own key press, and a carriage return sends the line typed
        ' so far.
        For Each c As Char In "AT" & vbCr & "X" & vbCr
            Raise(data.txtSend, "OnKeyPress", New KeyPressEventArgs(c))
        Next
        ' Each command comes back echoed with its CR, then the reply between CRLFs: OK for AT and
        ' ERROR for X.
        Assert.EndsWith("AT" & vbCr & vbCrLf & "OK" & vbCrLf & "X" & vbCr & vbCrLf & "ERROR" & vbCrLf, data.txtRecv.Text)
        main.cmdConnect.PerformClick()
        ' Connecting again clears the window, through ClearDataWin.
        Assert.Equal("", data.txtRecv.Text)
    End Sub

    <Fact>
    Public Sub EventsShowReceivedMessagesAndSendErrors()
        ' Each line of messages.txt reads as memory, sender, text. The first line's text keeps its
        ' own comma, "Hello, from the SIM".
        Dim store As String = Path.Combine(GetFilePath(frmSMSOCX.CfgFile), "messages.txt")
        File.WriteAllLines(store, {"SM,+39111,Hello, from the SIM", "ME,222,Kept in the terminal"})
        Dim main As frmSMSOCX = Connected("SM")
        ' With SM configured, only the SM line is received.
        Assert.Equal({"Received from +39111: Hello, from the SIM"}, Events(main))
        File.WriteAllLines(store, {"ME,222,Ωμέγα"})
        ' With MT configured, the ME line is received, and in binary mode it is listed through
        ' ReceiveHex.
        main = Connected("MT", binary:=True)
        Assert.Equal({"Received from 222: Ωμέγα"}, Events(main))
        Dim send As frmSend = SendWindow(main)
        send.txtAddress.Text = "abc"
        send.txtText.Text = "Lost"
        send.cmdSend.PerformClick()
        ' An address that is not a number shows up as the last event, not as a message box.
        Assert.Equal("Send error 1 to 'abc': Not a phone number", Events(main).Last())
    End Sub
End Class
