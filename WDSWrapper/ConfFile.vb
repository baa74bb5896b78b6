''' <summary>
''' Shows the GSM options dialog and turns its settings into a key = value configuration file for
''' the SMS engine. CreateCfgFile clears the cancel flag and shows the dialog modally. Once the
''' dialog closes, it reads the module-level ComPort, SimPin, Memory and DeleteMsgAtStartup values
''' and passes them to CreateModemCfg. CreateModemCfg checks the memory and PIN, writes the file,
''' and returns 0 on success, -1 on rejected input, or the error number on failure.
''' </summary>
Module ConfFile
    ''' <summary>
    ''' Set when the options dialog was closed other than by a valid OK.
    ''' </summary>
    Public CreateCfgFileCancelled As Boolean

    ''' <summary>
    ''' Returns 32755 on cancel, the CreateModemCfg result when ComPort is non-empty, and otherwise
    ''' 0 (the Integer default) with no file written.
    ''' </summary>
    Public Function CreateCfgFile(ByVal Path As String) As Integer
        ' Cleared first so that a cancel left from an earlier call does not abort this one.
        CreateCfgFileCancelled = False

        frmGSMOptions.DefInstance.ShowDialog()

        If CreateCfgFileCancelled Then
            CreateCfgFile = 32755
            Exit Function
        End If

        If Len(ComPort) > 0 Then
            CreateCfgFile = CreateModemCfg(Path, ComPort, SimPin, Memory, DeleteMsgAtStartup)
        End If
    End Function

    Public Function CreateModemCfg(ByVal Path As String, ByVal SerialPort As String, ByVal PIN As String, ByVal Memory As String, ByVal DelMsgAtStartup As Boolean) As Integer
        ' Any runtime error jumps to ErrOutSub, which shows the message, returns Err.Number and
        ' resumes at ErrOut so the file is still closed.
        On Error GoTo ErrOutSub

        'set default return value
        CreateModemCfg = -1

        'sanity checks
        Select Case Memory
            ' Only these storage names, or empty (old messages are not read), pass; anything else
            ' returns -1 before the file is opened.
            Case "SM", "MT", "ME", ""
                'it's ok
            Case Else
                Beep()
                MsgBox("Bad memory spec (only SM, MT, ME or empty allowed)", MsgBoxStyle.Critical, " ")
                Exit Function
        End Select

        ' An empty PIN is allowed and just leaves out the pin line; a non-numeric one such as 12a4
        ' returns -1.
        If Len(PIN) > 0 And Not IsNumeric(PIN) Then
            Beep()
            MsgBox("Bad PIN", MsgBoxStyle.Critical, " ")
            Exit Function
        End If

        'get current path, so it can be used for cfg_path
        Dim sCurPath As String
        ' The folder of the SMS control's path is the base of the modemcaps directory written as
        ' cfg_path.
        sCurPath = GetFilePath(frmSMSOCX.DefInstance.SMSOCX.Path())

        'create the config file
        Dim FileNum As Short

        FileNum = FreeFile()
        ' Output mode creates or truncates the file, and the lock keeps other processes out until
        ' FileClose.
        FileOpen(FileNum, Path, OpenMode.Output, OpenAccess.Default, OpenShare.LockReadWrite)

        PrintLine(FileNum, "# SMSlib configuration file")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "# #################### #")
        PrintLine(FileNum, "#     SMSC  SECTION    #")
        PrintLine(FileNum, "# #################### #")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "smsc                    = ""at""      # AT (pseudo)SMSC")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "# #################### #")
        PrintLine(FileNum, "#    DEVICE SECTION    #")
        PrintLine(FileNum, "# #################### #")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "device = """ & SerialPort & """")
        PrintLine(FileNum, "connection = ""serial""")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "modem_type = ""auto""")
        ' Backslashes are doubled in the written value, so C:\App becomes C:\\App\\modemcaps.
        PrintLine(FileNum, "cfg_path = """ & Replace(sCurPath & "\modemcaps", "\", "\\") & """")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "# #################### #")
        PrintLine(FileNum, "#     GSM  SECTION     #")
        PrintLine(FileNum, "# #################### #")
        PrintLine(FileNum, "")

        PrintLine(FileNum, "# Don't set puk, pin2 and puk2")

        If Len(PIN) > 0 Then
            PrintLine(FileNum, "pin = " & PIN)
        End If

        PrintLine(FileNum, "sca = auto")
        PrintLine(FileNum, "set_sca_on_startup      = 0         # don't set SCA in modem")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "# behaviour at startup")
        PrintLine(FileNum, "# read_messages_on_startup:")
        PrintLine(FileNum, "#   """" or not present         do not read old messages on startup")
        PrintLine(FileNum, "#   ""SM""                      read old messages stored in SIM only")
        PrintLine(FileNum, "#   ""ME""                      read old messages stored in ME")
        PrintLine(FileNum, "#   ""MT""                      read old messages stored in MT (ME + SIM)")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "delete_messages_on_arrival = 1")
        PrintLine(FileNum, "delete_messages_on_error = 0")
        ' Memory is written as given, so an empty value gives read_messages_on_startup = "" and no
        ' old messages are read.
        PrintLine(FileNum, "read_messages_on_startup = """ & Memory & """")

        If DelMsgAtStartup Then
            PrintLine(FileNum, "delete_messages_on_startup = 1")
        Else
            PrintLine(FileNum, "delete_messages_on_startup = 0")
        End If

        PrintLine(FileNum, "working_memory = """"")
        PrintLine(FileNum, "error_on_cfg_fault      = 0     # if any requested feature is not supported, ignore")
        PrintLine(FileNum, "                                # the feature without erroring")
        PrintLine(FileNum, "fast_connect            = 1     # do not use fast connect feature")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "notify_call             = 1     # enable presentation of unsolicited CLIP's")
        PrintLine(FileNum, "hangup_on_call          = 0     # hang up automatically when someone calls")
        PrintLine(FileNum, "")

        PrintLine(FileNum, "")
        PrintLine(FileNum, "[hot_connect]")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "# SMSLib ""hot connect"" section")
        PrintLine(FileNum, "# just tell the engine to do automatic discovery of modem type (speed is ignored by IrDA")
        PrintLine(FileNum, "# devices)")
        PrintLine(FileNum, "")
        PrintLine(FileNum, "modem_type = ""auto""")
        PrintLine(FileNum, "")

        ' Set only after every line is written; execution then falls into ErrOut, which closes the
        ' file.
        CreateModemCfg = 0

ErrOut:
        ' Errors while closing are ignored so the return value already set is kept.
        On Error Resume Next
        FileClose(FileNum)
        Exit Function

ErrOutSub:
        Beep()
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Errore " & Err.Number)
        CreateModemCfg = Err.Number

        ' Continues at ErrOut so the file is closed on the error path too.
        Resume ErrOut

    End Function

End Module
