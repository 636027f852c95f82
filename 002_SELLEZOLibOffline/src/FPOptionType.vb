''' <summary>
''' Options 0 to 2; Option_1_2 is its own value, not a flag sum.
''' </summary>
Public Enum FPOptionType

    Option_None = -1

    Option_1 = 0
    Option_2 = 1
    Option_1_2 = 2

End Enum
