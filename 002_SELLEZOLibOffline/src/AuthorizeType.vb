''' <summary>
''' Two authorization modes, numbered 0 and 1, with -1 meaning none.
''' </summary>
Public Enum AuthorizeType

    Authorize_FP = 0
    Authorize_PIN = 1

    Authorize_None = -1

End Enum
