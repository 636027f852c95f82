Public Enum ReaderType

    ''' <summary>
    ''' Unknown is 0, so a new ReaderType variable defaults to it.
    ''' </summary>
    Unknown = 0         '未知，尚未開啟
    IRIS = 1            '虹膜相機
    Precise = 2         '指紋讀卡機
    Other = 3           '其它

End Enum
