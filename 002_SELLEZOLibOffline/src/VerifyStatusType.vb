''' <summary>
''' An SByte base holds Verify_None (-1); 4 and 5 are PIN-specific outcomes beyond 0-3.
''' </summary>
Public Enum VerifyStatusType As SByte

    Verify_0_OK = 0          'Return 0
    Verify_1_Fail = 1        'Return 1
    Verify_2_Cancel = 2      'Return 2 取消
    Verify_3_Error = 3       'Return 3 錯誤

    Verify_4_PIN_Lock = 4              'Return 4 PIN 已鎖住
    Verify_5_PIN_Not_Match = 5         'Return 5 PIN 不符合

    Verify_None = -1         '尚未

End Enum
