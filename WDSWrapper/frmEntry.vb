' Dialog for a name and numeric address kept in variables outside this form: Load shows them, OK
' saves trimmed values, and closing without OK clears them and sets the cancelled flag.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmEntry
	Inherits System.Windows.Forms.Form
	Private prOkPressed As Boolean

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

		' Both boxes must be filled and the address numeric, so "12a" beeps and the form stays
		' open.
		If Len(txtName.Text) > 0 And Len(txtAddress.Text) > 0 And IsNumeric(txtAddress.Text) Then
			' Must be set before Close, because the Closed handler reads it.
			prOkPressed = True
			prName = Trim(txtName.Text)
			prAddress = Trim(txtAddress.Text)
			Me.Close()
		Else
			Beep()
			MsgBox("Invalid data. Retry")
		End If
	End Sub

	Private Sub frmEntry_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		prOkPressed = False
		prFrmEntryOpen = True
		Me.Text = AppName()
		txtName.Text = prName
		txtAddress.Text = prAddress
	End Sub

	Private Sub frmEntry_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		If Not prOkPressed Then
			prCancelled = True
			prName = ""
			prAddress = ""
		End If
		prFrmEntryOpen = False
	End Sub
End Class
