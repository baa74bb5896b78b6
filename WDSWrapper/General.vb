Module General
    ' Values handed over by frmGSMOptions to CreateCfgFile.
    Public ComPort As String
    Public Memory As String
    Public SimPin As String
    Public DeleteMsgAtStartup As Boolean

    ''' <summary>
    ''' The application's title, shown in every window's caption.
    ''' </summary>
    Public Function AppName() As String
        AppName = CType(Attribute.GetCustomAttribute(GetType(General).Assembly, GetType(Reflection.AssemblyTitleAttribute)), Reflection.AssemblyTitleAttribute).Title
    End Function

    ''' <summary>
    ''' The folder part of a file path, without the closing separator.
    ''' </summary>
    Public Function GetFilePath(ByVal FileName As String) As String
        GetFilePath = System.IO.Path.GetDirectoryName(FileName)
    End Function

    ''' <summary>
    ''' Shows frmEntry with Name and Address preset. Returns 0 when the entry was accepted, with
    ''' Name and Address set to it, and 1 when it was cancelled.
    ''' </summary>
    Public Function GetData(ByRef Name As String, ByRef Address As String) As Integer
        prName = Name
        prAddress = Address
        prCancelled = False
        frmEntry.DefInstance.ShowDialog()
        If prCancelled Then
            GetData = 1
            Exit Function
        End If
        Name = prName
        Address = prAddress
        GetData = 0
    End Function
End Module
