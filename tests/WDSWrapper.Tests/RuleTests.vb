''' <summary>
''' The rules and error paths that the jobs rest on.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub SubmitAndDeliverReadBackAsWritten()
        ' back is filled ByRef by sms_deserialize.
        Dim pdu, back As HexCoding.sms_tpdu
        Dim hex As String = ""
        pdu.type = HexCoding.PDU_SUBMIT
        pdu.submit.flags = 32
        pdu.submit.sender.ton = 80
        pdu.submit.sender.npi = 128
        pdu.submit.sender.value = "Shop"
        ' ReDim with bound 1 gives two destinations, at indexes 0 and 1.
        ReDim pdu.submit.dest_list(1)
        pdu.submit.dest_list(0).ton = 16
        pdu.submit.dest_list(0).npi = 1
        pdu.submit.dest_list(0).value = "39111"
        ' The second destination leaves ton at 0; only the first is checked for 16.
        pdu.submit.dest_list(1).npi = 1
        pdu.submit.dest_list(1).value = "222"
        pdu.submit.validity.type = 16
        pdu.submit.validity.seconds = 38102400
        pdu.submit.Data.header = ""
        ' The text is stored as GSM codes, so the read-back comparison is of codes, not of the
        ' typed text.
        pdu.submit.Data.Data = GSMWinConv.Win2GSM("Price {10}")
        ' A result of 0 means success, and hex is filled ByRef.
        Assert.Equal(0S, HexCoding.sms_serialize(hex, pdu))
        Assert.StartsWith("0320", hex)
        Assert.Equal(0S, HexCoding.sms_deserialize(back, hex))
        Assert.Equal("Shop", back.submit.sender.value)
        Assert.Equal({"39111", "222"}, back.submit.dest_list.Select(Function(a) a.value))
        Assert.Equal(16S, back.submit.dest_list(0).ton)
        Assert.Equal(38102400, back.submit.validity.seconds)
        Assert.Equal(pdu.submit.Data.Data, back.submit.Data.Data)
        ' With the UCS2 alphabet, Greek text goes in directly, without Win2GSM, and reads back
        ' unchanged.
        pdu.submit.Data.dcs.alphabet = HexCoding.SMS_ADCS_UCS2
        pdu.submit.Data.Data = "Ωμέγα"
        Assert.Equal("Ωμέγα", ReadBack(pdu).submit.Data.Data)

        Dim deliver As HexCoding.sms_tpdu
        deliver.type = HexCoding.PDU_DELIVER
        deliver.deliver.orig_addr.ton = 16
        deliver.deliver.orig_addr.value = "39111"
        deliver.deliver.dest.value = ""
        deliver.deliver.sc_timestamp.lDay = 15
        deliver.deliver.Data.header = ""
        ' The 8-bit alphabet carries "Hi there" without conversion.
        deliver.deliver.Data.dcs.alphabet = HexCoding.SMS_ADCS_8BIT
        deliver.deliver.Data.Data = "Hi there"
        back = ReadBack(deliver)
        Assert.Equal(HexCoding.PDU_DELIVER, back.type)
        Assert.Equal("39111", back.deliver.orig_addr.value)
        Assert.Equal(15S, back.deliver.sc_timestamp.lDay)
        Assert.Equal("Hi there", back.deliver.Data.Data)

        ' A channel, a QoS and a status report each add an extra-flags byte; every validity
        ' type is read back.
        deliver.deliver.channel = "Ch7"
        ' Even with the channel added, the data after it still reads back intact.
        back = ReadBack(deliver)
        Assert.Equal("Ch7", back.deliver.channel)
        Assert.Equal("Hi there", back.deliver.Data.Data)
        ' This reuses the UCS2 submit from above, so the Greek text must survive the QoS byte and
        ' the missing validity.
        pdu.submit.QoS = 2
        pdu.submit.validity.type = HexCoding.SMS_VP_NONE
        back = ReadBack(pdu)
        Assert.Equal(2S, back.submit.QoS)
        Assert.Equal("Ωμέγα", back.submit.Data.Data)
        ' An absolute validity round-trips its timestamp.
        pdu.submit.validity.type = HexCoding.SMS_VP_ABSOLUTE
        pdu.submit.validity.timestamp.lDay = 20
        Assert.Equal(20S, ReadBack(pdu).submit.validity.timestamp.lDay)
        Dim report As HexCoding.sms_tpdu
        report.type = HexCoding.PDU_STATUS_REPORT
        report.status_report.Recipient.value = "39111"
        report.status_report.status = HexCoding.SMS_TPDU_STATUS_DELIVERED
        ' The reason code round-trips as an arbitrary value.
        report.status_report.reason = 5
        report.status_report.Data.header = ""
        report.status_report.Data.Data = "ok"
        back = ReadBack(report)
        Assert.Equal("39111", back.status_report.Recipient.value)
        Assert.Equal(HexCoding.SMS_TPDU_STATUS_DELIVERED, back.status_report.status)
        Assert.Equal(5, back.status_report.reason)
        Assert.Equal("ok", back.status_report.Data.Data)
    End Sub

    ''' <summary>
    ''' Writes pdu and reads it back, with no error and no message box.
    ''' </summary>
    Private Function ReadBack(ByVal pdu As HexCoding.sms_tpdu) As HexCoding.sms_tpdu
        ' Each round trip runs inside Answering with no answers given. Any window that opens is
        ' cancelled and listed, so Assert.Empty fails if serializing or deserializing shows a
        ' message box.
        Dim hex As String = ""
        Dim back As HexCoding.sms_tpdu
        ' A failed Assert inside the lambda throws through Answering, whose Finally still disposes
        ' the timer.
        Assert.Empty(Answering(Sub()
                                   Assert.Equal(0S, HexCoding.sms_serialize(hex, pdu))
                                   Assert.Equal(0S, HexCoding.sms_deserialize(back, hex))
                               End Sub))
        Return back
    End Function

    <Fact>
    Public Sub Win2GSMGivesOneCodePerCharacterAndEscapesExtensions()
        ' Win2GSM("@aÄ{€_") traced: "@" is at position 1 and gives 0. "a" and "Ä" give 0x61 and
        ' 0x5B. "{" is the third extension and gives ESC then &H28. "€" is the tenth and gives ESC
        ' then &H65. "_" is at position 18 and gives &H11.
        Assert.Equal(ChrW(0) & "a" & ChrW(&H5B) & ChrW(27) & ChrW(&H28) & ChrW(27) & ChrW(&H65) & ChrW(&H11), GSMWinConv.Win2GSM("@aÄ{€_"))
    End Sub

    <Fact>
    Public Sub CreateModemCfgRefusesBadMemoryAndPin()
        Dim cfgFile As String = Path.GetTempFileName()
        ' Memory "XX" makes it return -1 after a message box.
        Assert.Equal({"Bad memory spec (only SM, MT, ME or empty allowed)"}, Answering(Sub() Assert.Equal(-1, CreateModemCfg(cfgFile, "COM1", "", "XX", False)), Press(DialogResult.OK)))
        ' A PIN with a non-digit returns -1 after its own message box.
        Assert.Equal({"Bad PIN"}, Answering(Sub() Assert.Equal(-1, CreateModemCfg(cfgFile, "COM1", "12a", "SM", False)), Press(DialogResult.OK)))
        ' An empty PIN is accepted, and then no pin line is written.
        Assert.Equal(0, CreateModemCfg(cfgFile, "COM2", "", "MT", False))
        Dim cfg As String = File.ReadAllText(cfgFile)
        Assert.Contains("device = ""COM2""", cfg)
        Assert.DoesNotContain("pin =", cfg)
        Assert.Contains("read_messages_on_startup = ""MT""", cfg)
        ' False is written as 0.
        Assert.Contains("delete_messages_on_startup = 0", cfg)
    End Sub

    <Fact>
    Public Sub GsmOptionsDialogChecksItsFields()
        Dim main As frmSMSOCX = Connected()
        File.Delete(frmSMSOCX.CfgFile)
        Dim result As Integer
        ' Closing the dialog without OK returns 32755 and leaves no file.
        Answering(Sub() result = CreateCfgFile(frmSMSOCX.CfgFile), Sub(f) f.Close())
        Assert.Equal(32755, result)
        Assert.False(File.Exists(frmSMSOCX.CfgFile))
        Dim ok As Action(Of Form) = Sub(f) DirectCast(f, frmGSMOptions).cmdOK.PerformClick()
        Dim said As List(Of String) = Answering(AddressOf main.cmdOptions.PerformClick,
            Sub(f)
                ' Each refusal shows a message box and then the dialog again, so the answers
                ' alternate between dialog and box. The sequence runs: no port, box answered OK,
                ' no PIN, No, then OK again and Yes.
                DirectCast(f, frmGSMOptions).cmbPort.Text = ""
                ok(f)
            End Sub,
            Press(DialogResult.OK),
            Sub(f)
                DirectCast(f, frmGSMOptions).cmbPort.Text = "COM2"
                DirectCast(f, frmGSMOptions).txtPIN.Text = ""
                ok(f)
            End Sub,
            Press(DialogResult.No), ok, Press(DialogResult.Yes))
        Dim noPin As String = "The SIM PIN was not provided. This is allowed only if the SIM has no PIN. Continue?"
        ' The list records, in order, every window the sequence above opened.
        Assert.Equal({"frmGSMOptions", "COM port not provided", "frmGSMOptions", noPin, "frmGSMOptions", noPin}, said)
        Dim cfg As String = File.ReadAllText(frmSMSOCX.CfgFile)
        Assert.Contains("device = ""COM2""", cfg)
        Assert.DoesNotContain("pin =", cfg)
        ' A pasted PIN passes the key filter; CreateModemCfg refuses it and the caller hears so.
        said = Answering(Sub() result = CreateCfgFile(frmSMSOCX.CfgFile),
            Sub(f)
                DirectCast(f, frmGSMOptions).txtPIN.Text = "12a"
                ok(f)
            End Sub,
            Press(DialogResult.OK))
        Assert.Equal({"frmGSMOptions", "Bad PIN"}, said)
        ' CreateModemCfg's -1 is passed through to CreateCfgFile's caller.
        Assert.Equal(-1, result)
    End Sub

    <Fact>
    Public Sub SendRefusesNoAddressAndSendersTheTerminalDoesNotTake()
        Dim send As frmSend = SendWindow(Connected(binary:=True))
        send.txtText.Text = "Hi"
        ' Sending with no address asks for one and sends nothing.
        Assert.Equal({"Insert the destination phone number or the list of phone numbers separated by a slash (/)"}, Answering(AddressOf send.cmdSend.PerformClick, Press(DialogResult.OK)))
        send.txtAddress.Text = "111"
        send.txtSender.Text = "+39333"
        ' In binary mode a numeric sender is refused.
        Assert.Equal({"Numeric sender not allowed"}, Answering(AddressOf send.cmdSend.PerformClick, Press(DialogResult.OK)))
        send.txtSender.Text = "TwelveLetter"
        ' Twelve letters exceed the limit of 11, and adding to the queue applies the same check as
        ' sending.
        Assert.Equal({"Alphanumeric sender too long (max 11 chars)"}, Answering(AddressOf send.cmdAddMessage.PerformClick, Press(DialogResult.OK)))
        ' No refusal above sent anything to 111.
        Assert.DoesNotContain("111", Log())
    End Sub

    <Fact>
    Public Sub EntryRefusesANonNumericAddress()
        Dim name As String = "Bob"
        Dim address As String = "12x"
        Dim result As Integer
        Dim said As List(Of String) = Answering(Sub() result = GetData(name, address),
            Sub(f) DirectCast(f, frmEntry).cmdOK.PerformClick(), Press(DialogResult.OK), Sub(f) f.Close())
        Assert.Equal({"frmEntry", "Invalid data. Retry", "frmEntry"}, said)
        Assert.NotEqual(0, result)
    End Sub

    <Fact>
    Public Sub DataWindowKeepsTheEndOfALongBuffer()
        Connected().cmdDataWin.PerformClick()
        ' The line is 16 characters, so 2068 copies make 33088.
        Dim received As String = String.Concat(Enumerable.Repeat("+CMTI: ""SM"",1" & vbCrLf, 2068))
        AddToDataWin(received, True)
        AddToDataWin("OK" & vbCrLf, True)
        ' After the second append the window holds only the last 1005 characters of the long
        ' chunk, followed by the whole new one.
        Assert.Equal(Right(received, 1005) & "OK" & vbCrLf, frmDataWin.DefInstance.txtRecv.Text)
    End Sub
End Class
