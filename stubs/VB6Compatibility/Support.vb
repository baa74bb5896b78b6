' Stand-in for the VB6 compatibility library, which cannot be had here: just the GetItemString
' that frmMemories calls, for its ListBox and ComboBox.
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        ''' <summary>
        ''' The text of the list box item at Index.
        ''' </summary>
        Public Function GetItemString(ByVal LB As ListBox, ByVal Index As Integer) As String
            Return LB.GetItemText(LB.Items(Index))
        End Function

        ''' <summary>
        ''' The text of the combo box item at Index.
        ''' </summary>
        Public Function GetItemString(ByVal CB As ComboBox, ByVal Index As Integer) As String
            Return CB.GetItemText(CB.Items(Index))
        End Function
    End Module
End Namespace
