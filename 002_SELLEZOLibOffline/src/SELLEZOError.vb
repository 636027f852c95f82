Namespace Global.SELLEZOLibBase
    ''' <summary>
    ''' The base of the library errors: rc is the call's return code, code its status code.
    ''' </summary>
    Public Class SELLEZOError
        Public ReadOnly Property rc As Int16
        Public ReadOnly Property code As Int32

        Public Sub New(rc As Int16, code As Int32, func As String)
            Me.rc = rc
            Me.code = code
        End Sub
    End Class
End Namespace
