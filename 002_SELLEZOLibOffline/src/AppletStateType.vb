''' <summary>
''' Applet states as distinct single-bit values, with -1 meaning none.
''' </summary>
Public Enum AppletStateType

    State_Administrator = &H4
    State_Operational = &H8
    State_Locked = &H80

    State_None = -1

End Enum
