''' <summary>
''' Selects FP_1 or FP_2 as 0 or 1, with -1 meaning none.
''' </summary>
Public Enum FPType

    FP_1 = 0
    FP_2 = 1

    FP_None = -1

End Enum
