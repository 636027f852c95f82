' Stand-in for SCAPI_OPE of the vendor's .NET binding of its offline SCAPI library:
' card data, PIN and authorization calls, bound to the native stand-in (stubs/scapi).
' card_type comes first, as SCAPI_COM.m_card_type.
Imports System.Runtime.InteropServices

Public Class SCAPI_OPE
    <DllImport("scapi_ope.dll")>
    Public Shared Function GetInfo_ADM(ByVal card_type As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef laser As String, ByRef applet_state As Integer, ByRef authorize As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef cert_data As String, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function Read_Data(ByVal card_type As Integer, ByVal block As Integer, ByVal offset As Integer, ByVal len As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef data As String, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function Verify_PIN(ByVal card_type As Integer, ByVal pos As Integer, ByVal share As Integer, ByRef try_remain As Integer, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function Verify_PIN_OBJ(ByVal card_type As Integer, ByVal pos As Integer, ByVal pinbox_id As String, ByVal share As Integer, ByRef try_remain As Integer, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function Change_PIN(ByVal card_type As Integer, ByVal pos As Integer, ByRef try_remain As Integer, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function Change_PIN_OBJ(ByVal card_type As Integer, ByVal pos As Integer, ByVal current_id As String, ByVal new1_id As String, ByVal new2_id As String, ByRef try_remain As Integer, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function GetInfo_Template(ByVal card_type As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef info As String, ByRef state As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef laser As String, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function Switch_Authorize(ByVal card_type As Integer, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function GetMatch_Status(ByVal card_type As Integer, ByVal fp_index As Integer, ByVal status As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef context As String, ByRef context_len As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef output As String, ByRef output_len As Integer, ByRef ret_code As Integer, ByRef err As Integer) As Short
    End Function
End Class
