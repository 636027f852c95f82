' Stand-in for SCAPI_MOC of the vendor's .NET binding of its offline SCAPI library:
' match-on-card fingerprint sensor calls, bound to the native stand-in (stubs/scapi).
Imports System.Runtime.InteropServices

Public Class SCAPI_MOC
    <DllImport("scapi_ope.dll")>
    Public Shared Function MOC_Init(ByRef err As Integer) As Short
    End Function

    ''' <summary>primary_option: 0 first finger, 1 second, 2 both.</summary>
    <DllImport("scapi_ope.dll")>
    Public Shared Function SetRequired_FP(ByVal card_type As Integer, ByVal primary_option As Integer, ByVal x_option As Integer, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function MOC_SnapImage(ByVal fp_index As Integer, ByRef err As Integer) As Short
    End Function

    ''' <summary>result: 1 the snapped finger matches, -1 not.</summary>
    <DllImport("scapi_ope.dll")>
    Public Shared Function MOC_VerifyFP(ByVal fp_index As Integer, ByRef result As Integer, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function MOC_GetCapturedInfo(ByRef quality As Integer, ByRef remain_ms As Integer, ByRef status As Integer, ByRef ret_code As Integer, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function MOC_ShowImageFile(ByVal file As String, ByRef quality As Integer, ByRef remain_ms As Integer, ByRef err As Integer) As Short
    End Function

    <DllImport("scapi_ope.dll")>
    Public Shared Function MOC_GetImageInfo(ByRef width_px As Integer, ByRef height_px As Integer, ByRef dpi As Integer, ByRef image_size As Integer, ByRef err As Integer) As Short
    End Function
End Class
