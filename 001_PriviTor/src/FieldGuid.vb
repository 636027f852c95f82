''' <summary>
''' Byte-backed applet and block identifiers: the _None members use 255, and blocks count from zero,
''' so Block_1 is stored as 0.
''' </summary>
Public Enum AppletIDType As Byte
    Applet_None = 255
    Applet_CM = 254
    Applet_ADM = 0
    Applet_1_MOI = 1
    Applet_2_MOI2 = 2
    Applet_3_MOI3 = 3
    Applet_4_MOI4 = 4
    Applet_5_WVOT = 5
    Applet_6_NHSO = 6
    Applet_7_MOA = 7
    Applet_8_MOD = 8
    Applet_9_NEP = 9
    Applet_10_MOE = 10
    Applet_11_MOI5 = 11
End Enum
Public Enum BlockIDType As Byte
    Block_None = 255
    Block_1 = 0
    Block_2 = 1
    Block_3 = 2
End Enum
