''' <summary>
''' Selects PIN_1 or PIN_2 as 0 or 1, with -1 meaning none.
''' </summary>
Public Enum PINType

    PIN_1 = 0
    PIN_2 = 1

    PIN_None = -1

End Enum
