Module GSMWinConv
    ''' <summary>
    ''' GSM 03.38 default alphabet: the character at position n + 1 has code n. Position 28 holds
    ''' the escape code, which leads the extension characters below.
    ''' </summary>
    Private Const GSMChars As String = "@£$¥èéùìòÇ" & vbLf & "Øø" & vbCr & "ÅåΔ_ΦΓΛΩΠΨΣΘΞ" & ChrW(27) & "ÆæßÉ !""#¤%&'()*+,-./0123456789:;<=>?" & _
        "¡ABCDEFGHIJKLMNOPQRSTUVWXYZÄÖÑÜ§¿abcdefghijklmnopqrstuvwxyzäöñüà"
    Private Const GSMExtChars As String = vbFormFeed & "^{}\[~]|€"
    Private ReadOnly GSMExtCodes() As Integer = {&HA, &H14, &H28, &H29, &H2F, &H3C, &H3D, &H3E, &H40, &H65}

    ''' <summary>
    ''' Windows text to GSM 7-bit default alphabet codes, one character per code; an extension
    ''' character gives the escape code and then its own. A character outside the alphabet
    ''' gives "?".
    ''' </summary>
    Public Function Win2GSM(ByVal Text As String) As String
        Dim i As Integer
        Dim pos As Integer
        Dim c As String

        Win2GSM = ""
        For i = 1 To Len(Text)
            c = Mid(Text, i, 1)
            pos = InStr(GSMExtChars, c, CompareMethod.Binary)
            If pos > 0 Then
                Win2GSM = Win2GSM & ChrW(27) & ChrW(GSMExtCodes(pos - 1))
            Else
                pos = InStr(GSMChars, c, CompareMethod.Binary)
                If pos = 0 Then pos = InStr(GSMChars, "?")
                Win2GSM = Win2GSM & ChrW(pos - 1)
            End If
        Next i
    End Function
End Module
