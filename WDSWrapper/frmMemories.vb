' Lets the user browse and edit the entries of the memories exposed by the SMSOCX control on
' frmSMSOCX's default instance. On load the memory names fill cmbMemories, and selecting one lists
' its slots in lstMemEntries. The delete, new and double-click handlers each write one slot
' through WriteEntry and then rerun the selection handler to reload the list. A list position maps
' to slot number position plus one, which holds because empty slots are listed too.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMemories
	Private Shared m_vb6FormDefInstance As frmMemories
	''' <summary>
	''' True only while the DefInstance getter builds a form, so the constructor knows to register
	''' that form as the default instance.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmMemories
		Get
			' A disposed default form is replaced by a new one rather than handed back.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMemories
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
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
	
	Private Sub cmbMemories_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbMemories.SelectedIndexChanged
		
		Dim memory As String
		Dim i As Integer
		Dim used As Integer
		Dim total As Integer
		Dim number As String
		Dim content As String
		
		On Error GoTo ErrHandler
		
		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		memory = VB6.GetItemString(Me.cmbMemories, Me.cmbMemories.SelectedIndex)
		' Entries fills used and total by reference for the chosen memory.
		Call frmSMSOCX.DefInstance.SMSOCX.Entries(memory, used, total)
		lblEntries.Text = "Used: " + CStr(used) + ", Total: " + CStr(total)
		Me.Refresh()
		
		Me.lstMemEntries.Items.Clear()
		i = 1
		' Slots are read from 1 upward, and only non-empty ones count against used, so empty slots
		' are still listed; e.g. used = 2 with slots 1 and 3 filled and slot 2 empty lists three
		' lines.
		Do While used > 0
			Call frmSMSOCX.DefInstance.SMSOCX.ReadEntry(memory, i, number, content)
			Me.lstMemEntries.Items.Add(CStr(i) + ": '" + number + "', '" + content + "'")
			i = i + 1
			If Len(number) > 0 Or Len(content) > 0 Then
				used = used - 1
			End If
		Loop 
		
ExitHere: 
		Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub
ErrHandler: 
		' Error -4 is passed over without a message; the cursor is restored either way.
		If Err.Number <> -4 Then
			Beep()
			MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error " & CStr(Err.Number))
		End If
		Resume ExitHere
	End Sub
	
	Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
		
		Dim idx As Integer
		Dim memory As String
		
		On Error GoTo ErrHandler
		
		idx = Me.lstMemEntries.SelectedIndex
		memory = VB6.GetItemString(Me.cmbMemories, Me.cmbMemories.SelectedIndex)
		' Writing empty number and text into the slot deletes it, and the slot is the list
		' position plus one.
		Call frmSMSOCX.DefInstance.SMSOCX.WriteEntry(memory, idx + 1, "", "")
		Call cmbMemories_SelectedIndexChanged(Me.cmbMemories, New System.EventArgs())
ExitHere: 
		Exit Sub
ErrHandler: 
		Beep()
		MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error " & CStr(Err.Number))
		Resume ExitHere
	End Sub
	
	Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
		
		Dim idx As Integer
		Dim memory As String
		Dim content As String
		Dim number As String
		Dim result As Integer
		
		On Error GoTo ErrHandler
		
		' The new entry goes into the slot after the last listed one; e.g. three listed lines give
		' slot 4.
		idx = Me.lstMemEntries.Items.Count + 1
		memory = VB6.GetItemString(Me.cmbMemories, Me.cmbMemories.SelectedIndex)
		
		result = GetData(number, content)
		' Written only when GetData returns 0, but the list is reloaded either way.
		If result = 0 Then
			Call frmSMSOCX.DefInstance.SMSOCX.WriteEntry(memory, idx, number, content)
		End If
		
		Call cmbMemories_SelectedIndexChanged(Me.cmbMemories, New System.EventArgs())
ExitHere: 
		Exit Sub
ErrHandler: 
		Beep()
		MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error " & CStr(Err.Number))
		Resume ExitHere
	End Sub
	
	Private Sub frmMemories_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim s As String
		Dim arr() As String
		Dim idx As Integer
		Dim upper As Integer
		
		On Error GoTo ErrHandler
		
		'Make currentform title corresponds with the application Title (see:Project/Properties)
		Me.Text = AppName()
		
		Me.lstMemEntries.Items.Clear()
		Me.cmbMemories.Items.Clear()
		s = frmSMSOCX.DefInstance.SMSOCX.Memories
		' Memories is a comma-separated list whose names may carry double quotes, which are
		' stripped before adding.
		arr = Split(s, ",")
		upper = UBound(arr)
		For idx = 0 To upper
			Call Me.cmbMemories.Items.Add(Replace(arr(idx), Chr(34), ""))
		Next idx
		If upper >= 0 Then
			' Setting the index raises SelectedIndexChanged, which loads the first memory's
			' entries.
			Me.cmbMemories.SelectedIndex = 0
		End If
ExitHere: 
		Exit Sub
ErrHandler: 
		Beep()
		MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error " & CStr(Err.Number))
		Resume ExitHere
	End Sub
	
	Private Sub lstMemEntries_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstMemEntries.DoubleClick
		
		Dim pos As Integer
		Dim content As String
		Dim number As String
		Dim idx As Integer
		Dim memory As String
		Dim result As Integer
		
		On Error GoTo ErrHandler
		
		idx = Me.lstMemEntries.SelectedIndex + 1
		memory = VB6.GetItemString(Me.cmbMemories, Me.cmbMemories.SelectedIndex)
		number = VB6.GetItemString(Me.lstMemEntries, Me.lstMemEntries.SelectedIndex)
		' Parses the list format built in cmbMemories_SelectedIndexChanged; e.g. "3: '123', 'Bob'"
		' becomes "123', 'Bob'" after skipping ": '" (pos + 3).
		pos = InStr(number, ":")
		If pos > 0 Then
			number = Trim(Mid(number, pos + 3))
			pos = InStr(number, "'")
			If pos > 0 Then
				' content takes the first quoted field ("123"), and number then takes the second
				' by skipping "', '" and dropping the closing quote: Mid from 8 for 11 - 4 - 4 = 3
				' characters gives "Bob".
				content = Mid(number, 1, pos - 1)
				number = Mid(number, pos + 4, Len(number) - pos - 4)
			Else
				content = number
				number = ""
			End If
			result = GetData(content, number)
			If result = 0 Then
				' content and number are passed in the same first-then-second field order that
				' cmdNew_Click uses with GetData and WriteEntry.
				Call frmSMSOCX.DefInstance.SMSOCX.WriteEntry(memory, idx, content, number)
			End If
		End If
		
		Call cmbMemories_SelectedIndexChanged(Me.cmbMemories, New System.EventArgs())
ExitHere: 
		Exit Sub
ErrHandler: 
		Beep()
		MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error " & CStr(Err.Number))
		Resume ExitHere
	End Sub
End Class
