''' <summary>
''' Share_MOI sets only bit 15, giving 32768, while Share_None is zero.
''' </summary>
Public Enum ShareDataType

    Share_None = &H0

    Share_MOI = &H8000                      '身分證字號 (MOI_NID)

End Enum
