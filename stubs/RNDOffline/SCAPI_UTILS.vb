' Stand-in for SCAPI_UTILS of the vendor's .NET binding of its offline SCAPI library:
' text helpers, written in VB.
Public Class SCAPI_UTILS
    ''' <summary>Hex text to characters: "4A54" gives "JT". Spaces around the hex are ignored.</summary>
    Public Shared Sub StrHexToCharCode(ByVal hex As String, ByRef text As String)
        Dim h As String = hex.Trim(" "c, Chr(0))
        Dim sb As New System.Text.StringBuilder()
        For i As Integer = 0 To h.Length - 2 Step 2
            sb.Append(ChrW(Convert.ToInt32(h.Substring(i, 2), 16)))
        Next
        text = sb.ToString()
    End Sub
End Class
