''' <summary>
''' Keeps running logs of received and sent data for the data window, and buffers the text even
''' while that window is closed. AddToDataWin appends to one of two private buffers and, when
''' prDataWinOpen is set, copies that buffer into the matching text box. ClearDataWin and Initialize
''' empty both buffers.
''' </summary>
Module FormManager
    Public prFrmMemoriesOpen As Boolean
    Public prName As String
    Public prAddress As String
    Public prCancelled As Boolean

    Public prFrmEntryOpen As Boolean

    Public prDataWinOpen As Boolean
    Private prDataWinInString As String
    Private prDataWinOutString As String

    Public Sub AddToDataWin(ByRef Data As String, ByRef Incoming As Boolean)
        On Error Resume Next

        If Incoming Then
            'limit cb size
            If Len(prDataWinInString) > 31000 Then
                ' Past 31000 characters, the buffer is cut to its last Len(Data)+1001 characters
                ' before the new data is appended; for example, 50 characters of data keeps 1051.
                prDataWinInString = Mid(prDataWinInString, Len(prDataWinInString) - Len(Data) - 1000)
            End If

            prDataWinInString = prDataWinInString & Data

            If prDataWinOpen Then
                frmDataWin.DefInstance.txtRecv.Text = prDataWinInString
                ' Moving the caret to the end keeps the newest data in view.
                frmDataWin.DefInstance.txtRecv.SelectionStart = Len(frmDataWin.DefInstance.txtRecv.Text)
            End If

        Else
            'limit cb size
            If Len(prDataWinOutString) > 31000 Then
                prDataWinOutString = Mid(prDataWinOutString, Len(prDataWinOutString) - Len(Data) - 1000)
            End If

            prDataWinOutString = prDataWinOutString & Data

            If prDataWinOpen Then
                frmDataWin.DefInstance.txtSend.Text = prDataWinOutString
                frmDataWin.DefInstance.txtSend.SelectionStart = Len(frmDataWin.DefInstance.txtSend.Text)
            End If

        End If
    End Sub

    Public Sub ClearDataWin()
        prDataWinInString = ""
        prDataWinOutString = ""

        If prDataWinOpen Then
            frmDataWin.DefInstance.txtRecv.Text = ""
            frmDataWin.DefInstance.txtSend.Text = ""
        End If
    End Sub

    Public Function Initialize() As Integer
        prDataWinOpen = False
        prDataWinInString = ""
        prDataWinOutString = ""
        Initialize = 0
    End Function
End Module
