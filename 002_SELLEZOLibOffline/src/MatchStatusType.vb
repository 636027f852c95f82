''' <summary>
''' An SByte base keeps -1 valid; a Byte base could not hold Match_None.
''' </summary>
Public Enum MatchStatusType As SByte

    Match_0_OK = 0          'Return 0 成功
    Match_1_Fail = 1        'Return 1 不成功
    Match_2_Error = 2       'Return 2 錯誤

    Match_None = -1         '沒有，不適用

End Enum
