''' <summary>
''' Byte-backed codes for card types, where zero means none.
''' </summary>
Public Enum TypeOfCardType As Byte
    Type_None = &H0
    Type_1_10k = &H1
    Type_2_ST = &H2
    Type_3_JCOP31 = &H3
    Type_4_JCOP241 = &H4
    Type_5_KONA26CC = &H5
    Type_6_JCOP241R3 = &H6
    Type_7_JTOP20IDv2 = &H7
    Type_8_JTOP20IDv2L2 = &H8
    Type_9_JTOP20IDv2L3 = &H9
    ''' <summary>
    ''' Aliases the highest code, &amp;H9, so both names share one value.
    ''' </summary>
    Type_X_New_Unknown = Type_9_JTOP20IDv2L3
End Enum
