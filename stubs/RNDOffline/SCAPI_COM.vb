' Stand-in for SCAPI_COM of the vendor's .NET binding of its offline SCAPI library:
' reader, card and applet calls, bound to the native stand-in (stubs/scapi).
Imports System.Runtime.InteropServices

Public Class SCAPI_COM
    ''' <summary>The card type of the open card; passed to the calls that take the card type.</summary>
    Public Shared m_card_type As Integer

    <DllImport("scapi_ope.dll")>
    Public Shared Function List_Reader(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef reader_list As String, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function Open_Reader(ByVal reader_name As String, ByRef card_type As Integer, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function GetCardInfo(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef mat_cert_id As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef card_app_ver As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef card_sn As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef temp_card_id As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef card_holder_name As String, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function Select_Applet(ByVal aid As String, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Sub CloseReader()
    End Sub
End Class
