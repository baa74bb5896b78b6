' Lets the user compose an SMS and either send it at once, add it to a send queue, flush that
' queue, or send the same text repeatedly, all through the SMSOCX control hosted on the frmSMSOCX
' default instance. When the binary checkbox on that form is checked, the message is built field
' by field as a submit TPDU, serialized to hex by HexCoding.sms_serialize and handed to the
' control's hex entry points; otherwise the plain text entry points are used. SupportedFeatures
' bits read from the control decide which options are enabled on load and which sender types are
' accepted. A form-level counter tracks queued messages so the form can report them and warn
' before closing.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSend
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Default instance returned by DefInstance; it is either created lazily there or registered by
	''' the constructor.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmSend
	''' <summary>
	''' True only while DefInstance is constructing a new form, so the constructor knows to register
	''' itself as the default instance.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean

	''' <summary>
	''' Bit masks tested against SupportedFeatures with And; a nonzero result means the feature is
	''' available.
	''' </summary>
	Const FEAT_STATUS_REPORT As Short = &H1s
	Const FEAT_FLASH_MESSAGES As Short = &H2s
	Const FEAT_ALPHABET_8BIT As Short = &H4s
	Const FEAT_ALPHABET_UCS2 As Short = &H8s
	Const FEAT_NUM_SENDER As Short = &H10s
	Const FEAT_ALPHA_SENDER As Short = &H20s
	Const FEAT_DEFERRED_SEND As Short = &H40s
	Const FEAT_TEST_MODE As Short = &H80s
	Const FEAT_GETCREDITS As Short = &H100s
	Const FEAT_SUPPORTS_CALLS As Short = &H200s
	
	''' <summary>
	''' Number of messages this form has added to the control's queue since the last clear or flush;
	''' reset to 0 on load, clear and flush, and checked on closing.
	''' </summary>
	Dim prDataInQueue As Integer

	''' <summary>
	''' The new form becomes the default instance only when none exists yet and either DefInstance
	''' is creating it or this class is the assembly's entry point type; a failure in that entry
	''' point lookup is swallowed so construction still completes.
	''' </summary>
	Public Sub New()
		MyBase.New()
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
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	''' <summary>
	''' Creates a fresh form when none exists or the previous one was disposed, raising the flag
	''' around the constructor call so it stores itself; the setter replaces the instance directly.
	''' </summary>
	Public Shared Property DefInstance() As frmSend
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmSend()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmSend)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	''' <summary>
	''' Validates the address, builds the message in text or TPDU form depending on the binary
	''' checkbox of frmSMSOCX, adds it to the control's queue and, on success, bumps the queue
	''' counter and clears the address and text boxes.
	''' </summary>
	Private Sub cmdAddMessage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddMessage.Click
		'--------------------------------------------------------------------------------
		' Insert the specified message into the message queue
		'--------------------------------------------------------------------------------
		Dim l_TPDUHEX As HexCoding.sms_tpdu
		Dim l_i As Integer
		Dim l_err As Short
		Dim l_PhoneNo() As String
		Dim l_HexMessage As String
		Dim l_bReqReport As Boolean
		Dim l_bFlash As Boolean
		Dim l_bUnicodeMsg As Boolean
		Dim l_Feat As Integer
		Dim batchid As Integer
        ' Any runtime error jumps to abort, which shows the error and resumes at finish so the
        ' cursor is restored.
        On Error GoTo abort
        txtResult.Text = ""
		Refresh()
		If Len(txtAddress.Text) = 0 Then
			Beep()
			MsgBox("Insert the destination phone number or the list of phone numbers separated by a slash (/)",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
			Exit Sub
		End If
		

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Read once per click; only the sender checks below use it.
        l_Feat = frmSMSOCX.DefInstance.SMSOCX.SupportedFeatures

        If chkFlash.CheckState = CheckState.Unchecked Then
            l_bFlash = False
        Else
            l_bFlash = True
        End If

        If chkReqReport.CheckState = CheckState.Unchecked Then
            l_bReqReport = False
        Else
            l_bReqReport = True
        End If

        ' Decided from the text itself here, unlike cmdSend_Click, which reads chkUCS2; both
        ' normally agree because txtText_TextChanged sets chkUCS2 from the same test.
        l_bUnicodeMsg = HexCoding.IsUCS2(txtText.Text)

        ' Text mode passes the address string unchanged, sender empty and "now" as the time; the
        ' TPDU branch splits it on "/" itself.
        If frmSMSOCX.DefInstance.chkBinary.CheckState = CheckState.Unchecked Then
            'Insert the message into the message queue using SMS functions
            batchid = frmSMSOCX.DefInstance.SMSOCX.AddMessage(txtText.Text, txtAddress.Text, "", "now", l_bFlash, l_bReqReport, False)
            ' The counter only moves after AddMessage returns without raising an error.
            prDataInQueue = prDataInQueue + 1
            lblQueued.Text = CStr(prDataInQueue)
            MsgBox("Message " & batchid & " inserted")
            txtAddress.Text = ""
            txtText.Text = ""

        Else
            'Insert the message into the message queue using low level TPDU coding
            l_PhoneNo = Split(txtAddress.Text, "/")

            ' The message reference and protocol id stay 0; every other submit field is filled
            ' below so the serializer sees a complete structure.
            l_TPDUHEX.type = PDU_SUBMIT
            l_TPDUHEX.submit.message_ref = 0
            l_TPDUHEX.submit.proto_id = 0
            ' An empty sender box yields an unknown, empty sender; otherwise the text is treated
            ' as numeric or alphanumeric, and each kind is refused when the matching feature bit
            ' is clear.
            If Len(txtSender.Text) > 0 Then
                If IsNumeric(txtSender.Text) Then
                    'numeric sender
                    If (l_Feat And FEAT_NUM_SENDER) = 0 Then
                        Beep()
                        MsgBox("Numeric sender not allowed",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
                        Exit Sub
                    Else
                        l_TPDUHEX.submit.sender.npi = SMS_NPI_ISDN_TEL
                        ' A leading plus is dropped from the stored value and recorded as
                        ' international type instead, e.g. "+4412345" is stored as "4412345".
                        If Mid(txtSender.Text, 1, 1) = "+" Then
                            l_TPDUHEX.submit.sender.ton = SMS_TON_INTL 'international type
                            l_TPDUHEX.submit.sender.value = Mid(txtSender.Text, 2)
                        Else
                            l_TPDUHEX.submit.sender.ton = SMS_TON_UNKNOWN 'unknown type
                            l_TPDUHEX.submit.sender.value = txtSender.Text
                        End If
                    End If
                Else
                    'alphanumeric sender
                    If (l_Feat And FEAT_ALPHA_SENDER) = 0 Then
                        Beep()
                        MsgBox("Alphanumeric sender not allowed",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
                        Exit Sub
                    End If
                    ' Alphanumeric senders longer than 11 characters are rejected before anything
                    ' is built.
                    If VB.Len(txtSender.Text) > 11 Then
                        Beep()
                        MsgBox("Alphanumeric sender too long (max 11 chars)",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
                        Exit Sub
                    End If
                    l_TPDUHEX.submit.sender.npi = SMS_NPI_ALPHANUM
                    l_TPDUHEX.submit.sender.ton = SMS_TON_ALPHANUM
                    l_TPDUHEX.submit.sender.value = txtSender.Text
                End If
            Else
                ' Without a sender both type and numbering plan are unknown.
                l_TPDUHEX.submit.sender.ton = SMS_TON_UNKNOWN
                l_TPDUHEX.submit.sender.npi = SMS_NPI_UNKNOWN
                l_TPDUHEX.submit.sender.value = ""
            End If
            ' All deferred delivery fields are zero, so no deferred time is set.
            l_TPDUHEX.submit.deferred.lDay = 0
            l_TPDUHEX.submit.deferred.lMonth = 0
            l_TPDUHEX.submit.deferred.lYear = 0
            l_TPDUHEX.submit.deferred.lHour = 0
            l_TPDUHEX.submit.deferred.lMinute = 0
            l_TPDUHEX.submit.deferred.lSecond = 0
            l_TPDUHEX.submit.deferred.tz = 0
            ' Flags are 32 only when a status report was requested and 0 otherwise.
            If l_bReqReport Then
                l_TPDUHEX.submit.flags = 32
            Else
                l_TPDUHEX.submit.flags = 0
            End If
            'destination addresses
            ReDim l_TPDUHEX.submit.dest_list(UBound(l_PhoneNo))
            ' One destination per slash-separated entry; "+391234/5678" gives two entries, the
            ' first international with value "391234", the second unknown type with value "5678".
            For l_i = 0 To UBound(l_PhoneNo)
                l_TPDUHEX.submit.dest_list(l_i).npi = SMS_NPI_ISDN_TEL
                If Mid(l_PhoneNo(l_i), 1, 1) = "+" Then
                    l_TPDUHEX.submit.dest_list(l_i).ton = SMS_TON_INTL 'international type
                    l_TPDUHEX.submit.dest_list(l_i).value = Mid(l_PhoneNo(l_i), 2)
                Else
                    l_TPDUHEX.submit.dest_list(l_i).ton = SMS_TON_UNKNOWN 'unknown type
                    l_TPDUHEX.submit.dest_list(l_i).value = l_PhoneNo(l_i)
                End If
            Next l_i
            l_TPDUHEX.submit.Data.dcs.reserved = False
            l_TPDUHEX.submit.Data.dcs.compression = SMS_CPDCS_NOTCPR
            l_TPDUHEX.submit.Data.dcs.indication = 0
            l_TPDUHEX.submit.Data.dcs.dcs = 0
            ' Flash messages use the message-class group with class 0; normal ones use the general
            ' group with no class.
            If l_bFlash Then
                l_TPDUHEX.submit.Data.dcs.group = SMS_GDCS_DCMC 'message with message class
                l_TPDUHEX.submit.Data.dcs.dcs_class = SMS_MCDCS_CLASS0
            Else
                l_TPDUHEX.submit.Data.dcs.group = SMS_GDCS_GENERAL
                l_TPDUHEX.submit.Data.dcs.dcs_class = SMS_MCDCS_NOCLASS 'default meaning
            End If
            l_TPDUHEX.submit.Data.header = ""
            ' UCS2 text is passed as is, while other text goes through Win2GSM before being stored
            ' with the default alphabet.
            If l_bUnicodeMsg Then
                l_TPDUHEX.submit.Data.dcs.alphabet = SMS_ADCS_UCS2
                l_TPDUHEX.submit.Data.Data = txtText.Text
            Else
                l_TPDUHEX.submit.Data.dcs.alphabet = SMS_ADCS_DEFAULT 'GSM 7 bit default alphabet
                l_TPDUHEX.submit.Data.Data = GSMWinConv.Win2GSM(txtText.Text)
            End If

            'Message Validity = 63 weeks
            l_TPDUHEX.submit.validity.type = SMS_VP_RELATIVE
            l_TPDUHEX.submit.validity.single_shot = False
            ' 63 weeks × 7 days × 86400 seconds = 38102400.
            l_TPDUHEX.submit.validity.seconds = 38102400

            ' The encoded hex is written into l_HexMessage; any nonzero return is treated as
            ' failure and nothing is queued.
            l_err = HexCoding.sms_serialize(l_HexMessage, l_TPDUHEX)
            If l_err = 0 Then
                ' Insert the message into the message queue
                batchid = frmSMSOCX.DefInstance.SMSOCX.AddMessageHex(l_HexMessage)
                prDataInQueue = prDataInQueue + 1
                lblQueued.Text = CStr(prDataInQueue)
                MsgBox("Message " & batchid & " inserted")
                txtAddress.Text = ""
                txtText.Text = ""
            Else
                Beep()
                MsgBox("Hex encoding failed",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
                Exit Sub
            End If

        End If

' Reached on success and, through Resume, after an error; restores the normal cursor.
finish:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Exit Sub

abort:
		Beep()
		MsgBox(Err.Description,  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  "Error " & Err.Number)
		Resume finish
    End Sub

	''' <summary>
	''' Errors are ignored here so the counter and labels are reset even if ClearQueue raises.
	''' </summary>
	Private Sub cmdClearQueue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClearQueue.Click
		'--------------------------------------------------------------------------------
		' Clear of queued messages
		'--------------------------------------------------------------------------------
        On Error Resume Next
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		frmSMSOCX.DefInstance.SMSOCX.ClearQueue()
		System.Windows.Forms.Cursor.Current = Cursors.Default
		' Resetting the counter also stops frmSend_Closing from prompting about queued messages.
		prDataInQueue = 0
		lblQueued.Text = "0"
		txtResult.Text = ""
	End Sub
	
	''' <summary>
	''' Sends everything queued on the control and reports the batch id it returns; the counter is
	''' reset only when FlushQueue returns without error.
	''' </summary>
	Private Sub cmdFlushQueue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFlushQueue.Click
		'-------------------------------------------------------------------------------- 
		' Send the queued messages
		'--------------------------------------------------------------------------------
		Dim batchid As Long
		Dim l_MsgCount As Long
		Dim l_Timestamp As Long
		
        On Error GoTo abort
        txtResult.Text = ""
		Refresh()
		
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The message count and timestamp filled in by FlushQueue are not shown anywhere.
        batchid = frmSMSOCX.DefInstance.SMSOCX.FlushQueue(l_MsgCount, l_Timestamp)
		
		txtResult.Text = "Message(s) sent successfully. Batch ID: '" & CStr(batchid) & "'"
		prDataInQueue = 0
		lblQueued.Text = "0"

finish:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		Exit Sub

abort:
		Beep()
		MsgBox("An error occurred during message(s) submission: '" & Err.Description & "," ,  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  "Error " & Err.Number)
		Resume finish
    End Sub

	''' <summary>
	''' Asks for a repetition count, confirms it, then calls the control's text Send once per
	''' repetition with flash and report forced off, whatever the checkboxes or the binary mode say.
	''' </summary>
	Private Sub cmdRepeat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRepeat.Click
		'-------------------------------------------------------------------------------- 
		' Send the message repeatedly
		'--------------------------------------------------------------------------------
		Dim i As Integer
		Dim l_id As Long
		Dim l_no As String
		Dim l_count As Integer
        Dim l_Timestamp As Long
        Dim l_MsgCount As Long

        On Error GoTo abort

        l_no = InputBox("Insert the no. of repetitions", " ", "1")
        ' InputBox returns an empty string when cancelled, which ends the handler without a
        ' message.
        If Len(l_no) = 0 Then
            Exit Sub
        End If
        If Not IsNumeric(l_no) Then
            Beep()
            MsgBox("Please insert a valid positive integral number",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
            Exit Sub
        End If
        ' CInt rounds, so "3.6" gives 4; a value too large for Integer raises an error and goes to
        ' abort.
        l_count = CInt(l_no)
        If l_count <= 0 Then
            Beep()
            MsgBox("Please insert an integral number greater than zero",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
            Exit Sub
        End If

        If Len(txtAddress.Text) = 0 Then
            Beep()
            MsgBox("Insert the destination phone number or the list of phone numbers separated by a slash (/)",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
            Exit Sub
        End If

        If MsgBox("You are going to send " & l_count & " messages. Continue?",  MsgBoxStyle.YesNo,  " ") = MsgBoxResult.No Then
            Beep()
            MsgBox("Aborted",  MsgBoxStyle.OKOnly + MsgBoxStyle.Information,  " ")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        lblRepetitionsLabel.Text = "Repetitions:"
        lblRepetitions.Text = "0/" & CStr(l_count)
        Refresh()

        txtResult.Text = ""
        ' Each pass appends one result line, so txtResult ends with one line per sent message, and
        ' the progress label shows e.g. "2/5".
        For i = 1 To l_count
            l_id = frmSMSOCX.DefInstance.SMSOCX.Send(txtText.Text, txtAddress.Text, "", "now", False, False, l_MsgCount, l_Timestamp, False)
            txtResult.Text = txtResult.Text & "Message(s) sent successfully. Batch ID: '" & CStr(l_id) & "'" & vbNewLine
            lblRepetitions.Text = CStr(i) & "/" & CStr(l_count)

        Next i

        MsgBox("OK",  MsgBoxStyle.OKOnly + MsgBoxStyle.Information,  " ")

finish:
		lblRepetitionsLabel.Text = ""
		lblRepetitions.Text = ""
		System.Windows.Forms.Cursor.Current = Cursors.Default
		Exit Sub

abort:
		Beep()
		MsgBox(Err.Description,  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  "Error " & Err.Number)
		' After reporting the error the form is closed, with further errors ignored, before
		' resuming at finish to clear the repetition labels.
		On Error Resume Next
		Me.Close()
		Resume finish
	End Sub
	
	
	''' <summary>
	''' Sends one message immediately instead of queuing it, using the same two paths as
	''' cmdAddMessage_Click but with the control's Send and SendHex entry points; the queue counter
	''' is not touched.
	''' </summary>
	Private Sub cmdSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSend.Click
		'--------------------------------------------------------------------------------
		' Send immediatly
		'--------------------------------------------------------------------------------
		Dim l_batchid As Long
		Dim l_PhoneNo() As String
		Dim l_i As Integer
		Dim l_HexMessage As String
		Dim l_err As Short
		Dim l_TPDUHEX As HexCoding.sms_tpdu
		Dim l_Feat As Integer
		Dim l_bReqReport As Boolean
		Dim l_bFlash As Boolean
		Dim l_MsgCount As Long
		Dim l_Timestamp As Long
		
        On Error GoTo abort

        txtResult.Text = ""
		Refresh()
		If Len(txtAddress.Text) = 0 Then
			Beep()
			MsgBox("Insert the destination phone number or the list of phone numbers separated by a slash (/)",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
			Exit Sub
		End If

		
		' Send the message using SMS functions
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        l_Feat = frmSMSOCX.DefInstance.SMSOCX.SupportedFeatures

        If chkFlash.CheckState = CheckState.Unchecked Then
            l_bFlash = False
        Else
            l_bFlash = True
        End If

        If chkReqReport.CheckState = CheckState.Unchecked Then
            l_bReqReport = False
        Else
            l_bReqReport = True
        End If

        ' Text mode lets the control handle the address list, flash and report options.
        If frmSMSOCX.DefInstance.chkBinary.CheckState = CheckState.Unchecked Then
            l_batchid = frmSMSOCX.DefInstance.SMSOCX.Send(txtText.Text, txtAddress.Text, "", "now", l_bFlash, l_bReqReport, l_MsgCount, l_Timestamp, False)

        Else
            'Build the message using low level TPDU coding
            l_PhoneNo = Split(txtAddress.Text, "/")

            l_TPDUHEX.type = PDU_SUBMIT
            l_TPDUHEX.submit.message_ref = 0
            l_TPDUHEX.submit.proto_id = 0
            If Len(txtSender.Text) > 0 Then
                If IsNumeric(txtSender.Text) Then
                    'numeric sender
                    If (l_Feat And FEAT_NUM_SENDER) = 0 Then
                        Beep()
                        MsgBox("Numeric sender not allowed",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
                        Exit Sub
                    Else
                        l_TPDUHEX.submit.sender.npi = SMS_NPI_ISDN_TEL
                        If Mid(txtSender.Text, 1, 1) = "+" Then
                            l_TPDUHEX.submit.sender.ton = SMS_TON_INTL 'international type
                            l_TPDUHEX.submit.sender.value = Mid(txtSender.Text, 2)
                        Else
                            l_TPDUHEX.submit.sender.ton = SMS_TON_UNKNOWN 'unknown type
                            l_TPDUHEX.submit.sender.value = txtSender.Text
                        End If
                    End If
                Else
                    'alphanumeric sender
                    If (l_Feat And FEAT_ALPHA_SENDER) = 0 Then
                        Beep()
                        MsgBox("Alphanumeric sender not allowed",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
                        Exit Sub
                    End If
                    If VB.Len(txtSender.Text) > 11 Then
                        Beep()
                        MsgBox("Alphanumeric sender too long (max 11 chars)",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
                        Exit Sub
                    End If
                    l_TPDUHEX.submit.sender.npi = SMS_NPI_ALPHANUM
                    l_TPDUHEX.submit.sender.ton = SMS_TON_ALPHANUM
                    l_TPDUHEX.submit.sender.value = txtSender.Text
                End If
            Else
                l_TPDUHEX.submit.sender.ton = SMS_TON_UNKNOWN
                l_TPDUHEX.submit.sender.npi = SMS_NPI_UNKNOWN
                l_TPDUHEX.submit.sender.value = ""
            End If
            l_TPDUHEX.submit.deferred.lDay = 0
            l_TPDUHEX.submit.deferred.lMonth = 0
            l_TPDUHEX.submit.deferred.lYear = 0
            l_TPDUHEX.submit.deferred.lHour = 0
            l_TPDUHEX.submit.deferred.lMinute = 0
            l_TPDUHEX.submit.deferred.lSecond = 0
            l_TPDUHEX.submit.deferred.tz = 0
            If l_bReqReport Then
                l_TPDUHEX.submit.flags = 32
            Else
                l_TPDUHEX.submit.flags = 0
            End If
            'destination addresses
            ReDim l_TPDUHEX.submit.dest_list(UBound(l_PhoneNo))
            For l_i = 0 To UBound(l_PhoneNo)
                l_TPDUHEX.submit.dest_list(l_i).npi = SMS_NPI_ISDN_TEL
                If Mid(l_PhoneNo(l_i), 1, 1) = "+" Then
                    l_TPDUHEX.submit.dest_list(l_i).ton = SMS_TON_INTL 'international type
                    l_TPDUHEX.submit.dest_list(l_i).value = Mid(l_PhoneNo(l_i), 2)
                Else
                    l_TPDUHEX.submit.dest_list(l_i).ton = SMS_TON_UNKNOWN 'unknown type
                    l_TPDUHEX.submit.dest_list(l_i).value = l_PhoneNo(l_i)
                End If
            Next l_i
            l_TPDUHEX.submit.Data.dcs.reserved = False
            l_TPDUHEX.submit.Data.dcs.compression = SMS_CPDCS_NOTCPR
            l_TPDUHEX.submit.Data.dcs.indication = 0
            l_TPDUHEX.submit.Data.dcs.dcs = 0
            If l_bFlash Then
                l_TPDUHEX.submit.Data.dcs.group = SMS_GDCS_DCMC 'message with message class
                l_TPDUHEX.submit.Data.dcs.dcs_class = SMS_MCDCS_CLASS0
            Else
                l_TPDUHEX.submit.Data.dcs.group = SMS_GDCS_GENERAL
                l_TPDUHEX.submit.Data.dcs.dcs_class = SMS_MCDCS_NOCLASS 'default meaning
            End If
            l_TPDUHEX.submit.Data.header = ""
            ' The alphabet follows the chkUCS2 checkbox rather than testing the text again.
            If chkUCS2.CheckState = CheckState.Checked Then
                l_TPDUHEX.submit.Data.dcs.alphabet = SMS_ADCS_UCS2
                l_TPDUHEX.submit.Data.Data = txtText.Text
            Else
                l_TPDUHEX.submit.Data.dcs.alphabet = SMS_ADCS_DEFAULT 'GSM 7 bit default alphabet
                l_TPDUHEX.submit.Data.Data = GSMWinConv.Win2GSM(txtText.Text)
            End If

            'Message Validity = 63 weeks
            l_TPDUHEX.submit.validity.type = SMS_VP_RELATIVE
            l_TPDUHEX.submit.validity.single_shot = False
            l_TPDUHEX.submit.validity.seconds = 38102400

            l_err = HexCoding.sms_serialize(l_HexMessage, l_TPDUHEX)
            ' Only a zero result from the serializer leads to SendHex; any other value shows an
            ' error and nothing is sent.
            If l_err = 0 Then
                ' Send the message using low level TPDU coding
                l_batchid = frmSMSOCX.DefInstance.SMSOCX.SendHex(l_HexMessage, l_MsgCount, l_Timestamp)
            Else
                Beep()
                MsgBox("Hex encoding failed",  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  " ")
                Exit Sub
            End If

        End If
		
		' Reached only when the send call returned without raising an error.
		txtResult.Text = "Message(s) sent successfully. Batch ID: '" & CStr(l_batchid) & "'"
		Refresh()

finish:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		Exit Sub

abort:
		Beep()
		MsgBox("An error occurred during message(s) submission: '" & Err.Description & "," ,  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  "Error " & Err.Number)
		Resume finish
	End Sub
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Resets labels and the queue counter, then enables the report and flash checkboxes and shows
	''' the sender box according to the control's feature bits; any error closes the form.
	''' </summary>
	Private Sub frmSend_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim l_Feat As Integer

        On Error GoTo abort
		
		Me.Text = General.AppName()
		lblRepetitionsLabel.Text = ""
		lblRepetitions.Text = ""
		lblText.Text = "Text:"
		prDataInQueue = 0
		lblQueued.Text = "0"
		
        l_Feat = frmSMSOCX.DefInstance.SMSOCX.SupportedFeatures
		
        ' Option Strict Off lets the masked Integer act as a condition: any nonzero result counts
        ' as True.
        If l_Feat And FEAT_STATUS_REPORT Then
            chkReqReport.Enabled = True
        Else
            chkReqReport.Enabled = False
        End If
        If l_Feat And FEAT_FLASH_MESSAGES Then
            chkFlash.Enabled = True
        Else
            chkFlash.Enabled = False
        End If
        ' Checked gives True, which is -1 as an Integer, so And keeps the sender bits; e.g.
        ' features &H30 with binary checked gives &H30, shown, while binary unchecked gives 0,
        ' hidden.
        If (frmSMSOCX.DefInstance.chkBinary.CheckState = CheckState.Checked) And (l_Feat And (FEAT_NUM_SENDER Or FEAT_ALPHA_SENDER)) Then
            lblSender.Visible = True
            txtSender.Visible = True
            txtSender.Enabled = True
        Else
            lblSender.Visible = False
            txtSender.Visible = False
            txtSender.Enabled = False
        End If

finish:
        Exit Sub

abort:
        Beep()
        MsgBox(Err.Description,  MsgBoxStyle.OKOnly + MsgBoxStyle.Critical,  "Error " & Err.Number)
        On Error Resume Next
        Me.Close()
        Resume finish
	End Sub

	''' <summary>
	''' Updates the label, remaining-character count and chkUCS2 on each edit: UCS2 text allows 70
	''' characters, other text 160, and "##" appears once the limit is passed; e.g. 100 ANSI
	''' characters show 60.
	''' </summary>
	Private Sub txtText_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtText.TextChanged
		Dim l_bUnicodeMsg As Boolean
		Dim l_Len As Integer
		
		l_bUnicodeMsg = HexCoding.IsUCS2(txtText.Text)
		l_Len = VB.Len(txtText.Text)
		
		If l_bUnicodeMsg Then
			lblText.Text = "Text (UCS2):"
			If l_Len > 70 Then
				txtRemaining.Text = "##"
			Else
				txtRemaining.Text = CStr(70 - VB.Len(txtText.Text))
			End If
			chkUCS2.CheckState = CheckState.Checked
		Else
			lblText.Text = "Text (ANSI):"
			If l_Len > 160 Then
				txtRemaining.Text = "##"
			Else
				txtRemaining.Text = CStr(160 - VB.Len(txtText.Text))
			End If
			chkUCS2.CheckState = CheckState.Unchecked
		End If
	End Sub
	
	''' <summary>
	''' Prompts only when the counter is above zero; answering No cancels the close, Yes clears the
	''' control's queue with errors ignored so closing is not blocked.
	''' </summary>
	Private Sub frmSend_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		If prDataInQueue > 0 Then
			If MsgBox("There are some messages in queue. Closing the form will discard the queued messages. Continue?", MsgBoxStyle.YesNo, " ") = MsgBoxResult.No Then
				e.Cancel = True
			Else
				On Error Resume Next
				frmSMSOCX.DefInstance.SMSOCX.ClearQueue()
			End If
		End If
	End Sub
End Class
