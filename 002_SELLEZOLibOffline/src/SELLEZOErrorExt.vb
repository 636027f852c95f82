''' <summary>
''' Turns an error's rc category and code detail, both held by the base class, into a user-facing
''' message. GetErrorMsg picks one overridable formatter per rc value, and that formatter then reads
''' code, so a subclass can reword one category without touching the dispatch. The
''' remaining-attempts count is stored at construction and read only by the SCAPI wrong-PIN message
''' for code 1001. An rc of 0 yields an empty string.
''' </summary>
Public Class SELLEZOErrorExt
    Inherits SELLEZOLibBase.SELLEZOError

    ''' <summary>
    ''' The literal &amp;H8000S is the Int16 minimum, -32768, used as the rc for errors raised by
    ''' this library itself; the Integer constants below are its codes.
    ''' </summary>
    Public Const SMCLIB_FAILED As Int16 = &H8000S
    Public Const SMCLIB_CANNOT_READ_BLOCK_VERSION As Integer = 1
    Public Const SMCLIB_REVERSE_CARD As Integer = 2
    Public Const SMCLIB_UNKNOWN_CARD As Integer = 3
    ''' <summary>
    ''' Defaults to 0 when the caller passes no count.
    ''' </summary>
    Private _TryRemain As Integer

    Protected Friend Sub New(rc As Int16, code As Int32, func As String, Optional TryRemain As Integer = 0)
        MyBase.New(rc, code, func)
        _TryRemain = TryRemain
    End Sub
    Public Overridable Function GetErrorMsg() As String
        Select Case rc
            Case 0
                Return ""
            Case -1
                Return SCAPI_Fail_Msg()
            Case -2
                Return SCAPI_SCard_Fail_Msg()
            Case -4
                Return IRIS_API_Error_Msg()
            Case -6
                Return PB_API_Error_Msg()
            Case SMCLIB_FAILED
                Return LIB_Error_Msg()
            Case Else
                Return Else_Error_Msg()
        End Select
    End Function
    Protected Overridable Function SCAPI_Fail_Msg() As String
        Select Case code
            Case 1001
                Return String.Format("รหัสลับไม่ถูกต้อง (เหลือสิทธิ {0} ครั้ง)", _TryRemain)
            Case 1002
                Return "รหัสลับถูกล๊อค"
            Case 1101
                Return "ไม่สามารถอ่านข้อมูลบนบัตรได้"
            Case 1102, 1501
                Return "บัตรถูกล๊อค"
            Case 2002
                Return "ไม่พบบัตรสมาร์ทการ์ดในเครื่องอ่านบัตร"
            Case Else
                ' Any SCAPI code not listed above falls back to text from GetSCAPIErrText, wrapped
                ' in an English prefix.
                Return String.Format("SCAPI error : [{0}]", New SELLEZOLibrary.SELLEZOException().GetSCAPIErrText(code))
        End Select
    End Function
    Protected Overridable Function SCAPI_SCard_Fail_Msg() As String
        ' The code is printed in hexadecimal: for example, code 255 gives "SCard error :
        ' [code=0xFF]".
        Return String.Format("SCard error : [code=0x{0}]", code.ToString("X"))
    End Function
    Protected Overridable Function IRIS_API_Error_Msg() As String
        Return String.Format("IRIS API error : [code={0}]", code)
    End Function
    Protected Overridable Function PB_API_Error_Msg() As String
        Return String.Format("PRECISE BIO API error : [{0}]", New SELLEZOLibrary.SELLEZOException().GetPBErrText(code))
    End Function
    Protected Overridable Function LIB_Error_Msg() As String
        Select Case code
            Case SMCLIB_CANNOT_READ_BLOCK_VERSION
                Return "ไม่สามารถอ่านข้อมูลบนบัตรได้"
            Case SMCLIB_REVERSE_CARD, SMCLIB_UNKNOWN_CARD
                Return "ไม่พบบัตรสมาร์ทการ์ดในเครื่องอ่านบัตร"
            Case Else
                ' Any other library code yields an empty string, the same result as rc 0.
                Return ""
        End Select
    End Function
    Protected Overridable Function Else_Error_Msg() As String
        ' Catch-all for unlisted rc values: for example, rc -3 with code 7 gives "error : [rc=-3,
        ' code=7]".
        Return String.Format("error : [rc={0}, code={1}]", rc, code)
    End Function
End Class
