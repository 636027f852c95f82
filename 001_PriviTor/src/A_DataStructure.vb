' Defines one master set of numeric field identifiers, DataFieldType, and a series of versioned
' block enums that each list the identifiers one block version carries. Every block member has the
' same number as the DataFieldType member of the same name, and a name shared across versions of a
' block keeps its number. A block value can therefore be turned into a master field through its
' UInteger value. Because Option Strict is on, moving a value between these enums needs an
' explicit conversion such as CType(CUInt(x), DataFieldType).
Option Explicit On
Option Strict On

''' <summary>
''' Integer division of a value by 1000 gives the number of the section it belongs to. For example,
''' 1101 and 1391 fall in section 1, 7166 in section 7, and 10155 in section 10. Inside a section
''' the numbers start at x101, and the hundreds digit separates sub-ranges such as 11xx, 12xx and
''' 13xx. The UInteger base rules out negative values.
''' </summary>
Public Enum DataFieldType As UInteger
    PID = 1101
    NameTH = 1102
    NameEN = 1103
    DOB = 1104
    Sex = 1105
    DocNo = 1106
    IssuePlace = 1107
    IssueCode = 1108
    IssueDate = 1109
    ExpireDate = 1110
    CardType = 1111
    ImageFace = 1112
    AddressOnCard = 1113
    DocNoFull = 1114
    ''' <summary>
    ''' These two names share 1115. Converting 1115 back to DataFieldType cannot show which of the
    ''' two was meant, and asking the enum for the name of 1115 returns only one of them.
    ''' </summary>
    MOI_Block1_v0003_Sign = 1115
    MOI_Block1_v0004_Sign = 1115

    ''' <summary>
    ''' The 1191–1195 members appear only in the earliest block enums: Block1 v0001 and v0002, plus
    ''' CardRound in Block2 v0002.
    ''' </summary>
    FP1Type = 1191
    FP2Type = 1192
    PIN1Encrypt = 1193
    RCode_CardControl = 1194
    CardRound = 1195
    ''' <summary>
    ''' The 1201–1214 sub-range is the one DataField_MOI_Block2_v0003 carries, in full.
    ''' </summary>
    HID = 1201
    Address = 1202
    RDescHouse = 1203
    NAT = 1204
    Religion = 1205
    FID = 1206
    FaName = 1207
    FNAT = 1208
    MID = 1209
    MaName = 1210
    MNAT = 1211
    MoveInDate = 1212
    MOI_Block2_v0003_Sign = 1213
    MOI_v0003_Update = 1214
    ''' <summary>
    ''' 1391 sits alone in the 13xx sub-range. Of the block enums, only DataField_MOI_Block3_v0001
    ''' uses it.
    ''' </summary>
    MOI_v0001_Update = 1391

    ''' <summary>
    ''' Section 2 runs contiguously from 2101 to 2111, which is exactly the content of
    ''' DataField_MOI2_Block1_v0003.
    ''' </summary>
    BornPlace = 2101
    BornDate = 2102
    BornMoveIn = 2103
    BornMoveInDate = 2104
    BornInfPID = 2105
    BornInfName = 2106
    BornInfRelation = 2107
    BornRCodeDesc = 2108
    BornOfficer = 2109
    MOI2_Block1_v0003_Sign = 2110
    MOI2_Update = 2111

    ''' <summary>
    ''' Section 3 alternates first-name and last-name fields in runs of four (3101–3104 and
    ''' 3105–3108), followed by the sign and update values.
    ''' </summary>
    ChangeFNameNo = 3101
    ChangeFNameRCodeDesc = 3102
    ChangeFNameDate = 3103
    ChangeFName = 3104
    ChangeLNameNo = 3105
    ChangeLNameRCodeDesc = 3106
    ChangeLNameDate = 3107
    ChangeLName = 3108
    MOI3_Block1_v0003_Sign = 3109
    MOI3_Update = 3110

    ''' <summary>
    ''' Section 4 runs from 4101 to 4110. DataField_MOI_Block3_v0001 reuses 4101–4108 without the
    ''' sign and update numbers.
    ''' </summary>
    CoPID = 4101
    CoName = 4102
    MarryDate = 4103
    MarryNo = 4104
    MarryRCodeDesc = 4105
    DivorceDate = 4106
    DivorceNo = 4107
    DivorceRCodeDesc = 4108
    MOI4_Block1_v0003_Sign = 4109
    MOI4_Update = 4110

    ''' <summary>
    ''' These members are declared after section 4 but are numbered 1251–1253. Their numeric
    ''' position is therefore inside section 1, between 1214 and 1391.
    ''' </summary>
    HID_Public = 1251
    Address_Public = 1252
    MOI5_Update = 1253

    ''' <summary>
    ''' Section 5 runs from 5101 to 5110. The first five values form Block1 v0001, and all ten form
    ''' Block1 v0002.
    ''' </summary>
    WVOT_Level = 5101
    WVOT_No = 5102
    WVOT_JoinWar = 5103
    WVOT_Medal = 5104
    WVOT_Update = 5105
    WVOT_Army = 5106
    WVOT_Salary = 5107
    WVOT_Deform = 5108
    WVOT_PensionNormal = 5109
    WVOT_PensionSpecial = 5110

    ''' <summary>
    ''' Section 6 runs from 6101 to 6118. Block1 v0001 stops at 6109, and Block1 v0002 adds
    ''' 6110–6118.
    ''' </summary>
    NHSO_Privilege = 6101
    NHSO_SubPrivilege = 6102
    NHSO_Hospital1 = 6103
    NHSO_Hospital2 = 6104
    NHSO_Pay = 6105
    NHSO_IssueDate = 6106
    NHSO_ExpireDate = 6107
    NHSO_Update = 6108
    NHSO_Change = 6109
    NHSO_CardID = 6110
    NHSO_CCCode = 6111
    NHSO_CCDesc = 6112
    NHSO_MainINSCLCode = 6113
    NHSO_SubINSCLCode = 6114
    NHSO_HMainCode = 6115
    NHSO_HSubCode = 6116
    NHSO_HMainOPCode = 6117
    NHSO_HMainOPDesc = 6118

    ''' <summary>
    ''' Section 7 runs from 7101 to 7186 with no gaps.
    ''' </summary>
    MOA_Status = 7101
    MOA_Name = 7102
    MOA_PID = 7103
    MOA_ID = 7104
    MOA_Place = 7105
    MOA_Update = 7106
    MOA_Occu1 = 7107
    MOA_Occu2 = 7108
    MOA_AreaSize = 7109
    MOA_AreaSizeRent = 7110
    MOA_AreaSizeOther = 7111
    ''' <summary>
    ''' Activity1 repeats a group of six fields ten times, so Code n = 7112 + 6 × (n − 1). For n =
    ''' 10 this gives 7112 + 54 = 7166, and the Area, Unit, Date, Zone and Certificate values of
    ''' that group follow at 7167–7171.
    ''' </summary>
    MOA_Activity1_Code1 = 7112
    MOA_Activity1_Area1 = 7113
    MOA_Activity1_Unit1 = 7114
    MOA_Activity1_Date1 = 7115
    MOA_Activity1_Zone1 = 7116
    MOA_Activity1_Certificate1 = 7117
    MOA_Activity1_Code2 = 7118
    MOA_Activity1_Area2 = 7119
    MOA_Activity1_Unit2 = 7120
    MOA_Activity1_Date2 = 7121
    MOA_Activity1_Zone2 = 7122
    MOA_Activity1_Certificate2 = 7123
    MOA_Activity1_Code3 = 7124
    MOA_Activity1_Area3 = 7125
    MOA_Activity1_Unit3 = 7126
    MOA_Activity1_Date3 = 7127
    MOA_Activity1_Zone3 = 7128
    MOA_Activity1_Certificate3 = 7129
    MOA_Activity1_Code4 = 7130
    MOA_Activity1_Area4 = 7131
    MOA_Activity1_Unit4 = 7132
    MOA_Activity1_Date4 = 7133
    MOA_Activity1_Zone4 = 7134
    MOA_Activity1_Certificate4 = 7135
    MOA_Activity1_Code5 = 7136
    MOA_Activity1_Area5 = 7137
    MOA_Activity1_Unit5 = 7138
    MOA_Activity1_Date5 = 7139
    MOA_Activity1_Zone5 = 7140
    MOA_Activity1_Certificate5 = 7141
    MOA_Activity1_Code6 = 7142
    MOA_Activity1_Area6 = 7143
    MOA_Activity1_Unit6 = 7144
    MOA_Activity1_Date6 = 7145
    MOA_Activity1_Zone6 = 7146
    MOA_Activity1_Certificate6 = 7147
    MOA_Activity1_Code7 = 7148
    MOA_Activity1_Area7 = 7149
    MOA_Activity1_Unit7 = 7150
    MOA_Activity1_Date7 = 7151
    MOA_Activity1_Zone7 = 7152
    MOA_Activity1_Certificate7 = 7153
    MOA_Activity1_Code8 = 7154
    MOA_Activity1_Area8 = 7155
    MOA_Activity1_Unit8 = 7156
    MOA_Activity1_Date8 = 7157
    MOA_Activity1_Zone8 = 7158
    MOA_Activity1_Certificate8 = 7159
    MOA_Activity1_Code9 = 7160
    MOA_Activity1_Area9 = 7161
    MOA_Activity1_Unit9 = 7162
    MOA_Activity1_Date9 = 7163
    MOA_Activity1_Zone9 = 7164
    MOA_Activity1_Certificate9 = 7165
    MOA_Activity1_Code10 = 7166
    MOA_Activity1_Area10 = 7167
    MOA_Activity1_Unit10 = 7168
    MOA_Activity1_Date10 = 7169
    MOA_Activity1_Zone10 = 7170
    MOA_Activity1_Certificate10 = 7171
    ''' <summary>
    ''' Activity2 repeats a group of three fields five times, so Code n = 7172 + 3 × (n − 1). For n
    ''' = 5 this gives 7172 + 12 = 7184, with Area and Unit at 7185 and 7186.
    ''' </summary>
    MOA_Activity2_Code1 = 7172
    MOA_Activity2_Area1 = 7173
    MOA_Activity2_Unit1 = 7174
    MOA_Activity2_Code2 = 7175
    MOA_Activity2_Area2 = 7176
    MOA_Activity2_Unit2 = 7177
    MOA_Activity2_Code3 = 7178
    MOA_Activity2_Area3 = 7179
    MOA_Activity2_Unit3 = 7180
    MOA_Activity2_Code4 = 7181
    MOA_Activity2_Area4 = 7182
    MOA_Activity2_Unit4 = 7183
    MOA_Activity2_Code5 = 7184
    MOA_Activity2_Area5 = 7185
    MOA_Activity2_Unit5 = 7186

    ''' <summary>
    ''' Section 8 runs from 8101 to 8131 without gaps. DataField_MOD_Block1_v0001 lists the whole
    ''' range.
    ''' </summary>
    MOD_PID = 8101
    MOD_RegisDate = 8102
    MOD_AddrHNo = 8103
    MOD_AddrTT = 8104
    MOD_AddrAA = 8105
    MOD_AddrCC = 8106
    MOD_SelectYear = 8107
    MOD_SelectType = 8108
    MOD_SelectResult = 8109
    MOD_StdID = 8110
    MOD_StdLv = 8111
    MOD_StdYear = 8112
    MOD_StdDocNo = 8113
    MOD_StdDocNoDate = 8114
    MOD_InGroupDate = 8115
    MOD_Department = 8116
    MOD_Rank = 8117
    MOD_Logo = 8118
    MOD_Group = 8119
    MOD_Unit2_3 = 8120
    MOD_Unit5 = 8121
    MOD_CallDate = 8122
    MOD_CallResult = 8123
    MOD_BodyChkDate = 8124
    MOD_BodyChkResult = 8125
    MOD_ReserveType = 8126
    MOD_Reserve1Date = 8127
    MOD_Reserve2Date = 8128
    MOD_Reserve3Date = 8129
    MOD_RetireDate = 8130
    MOD_Update = 8131

    ''' <summary>
    ''' Section 9 runs from 9101 to 9122. DT1–DT6 come in pairs of value and Desc (9106–9117), but
    ''' the DT7 pair is placed after the guardian and BDStatus fields, at 9121–9122.
    ''' </summary>
    NEP_DisabilityStatus = 9101
    NEP_RegdateNEP = 9102
    NEP_RegdateNHSO = 9103
    NEP_RegdateSSI = 9104
    NEP_Transdate = 9105
    NEP_DT1 = 9106
    NEP_DT1Desc = 9107
    NEP_DT2 = 9108
    NEP_DT2Desc = 9109
    NEP_DT3 = 9110
    NEP_DT3Desc = 9111
    NEP_DT4 = 9112
    NEP_DT4Desc = 9113
    NEP_DT5 = 9114
    NEP_DT5Desc = 9115
    NEP_DT6 = 9116
    NEP_DT6Desc = 9117
    NEP_GuardianPID = 9118
    NEP_GuardianRelation = 9119
    NEP_BDStatus = 9120
    NEP_DT7 = 9121
    NEP_DT7Desc = 9122

    ''' <summary>
    ''' Each of the ten entries in this section takes six consecutive numbers, so Degree n = 10101 +
    ''' 6 × (n − 1). For n = 9 this gives 10149, and for n = 10 it gives 10155. GPA is Degree + 3,
    ''' Graduate is Degree + 4, and GradDate is Degree + 5.
    ''' </summary>
    MOE_Degree1 = 10101
    MOE_Faculty1 = 10102
    MOE_Major1 = 10103
    MOE_GPA1 = 10104
    MOE_Graduate1 = 10105
    MOE_GradDate1 = 10106
    MOE_Degree2 = 10107
    MOE_Faculty2 = 10108
    MOE_Major2 = 10109
    MOE_GPA2 = 10110
    MOE_Graduate2 = 10111
    MOE_GradDate2 = 10112
    MOE_Degree3 = 10113
    MOE_Faculty3 = 10114
    MOE_Major3 = 10115
    MOE_GPA3 = 10116
    MOE_Graduate3 = 10117
    MOE_GradDate3 = 10118
    MOE_Degree4 = 10119
    MOE_Faculty4 = 10120
    MOE_Major4 = 10121
    MOE_GPA4 = 10122
    MOE_Graduate4 = 10123
    MOE_GradDate4 = 10124
    MOE_Degree5 = 10125
    MOE_Faculty5 = 10126
    MOE_Major5 = 10127
    MOE_GPA5 = 10128
    MOE_Graduate5 = 10129
    MOE_GradDate5 = 10130
    MOE_Degree6 = 10131
    MOE_Faculty6 = 10132
    MOE_Major6 = 10133
    MOE_GPA6 = 10134
    MOE_Graduate6 = 10135
    MOE_GradDate6 = 10136
    MOE_Degree7 = 10137
    MOE_Faculty7 = 10138
    MOE_Major7 = 10139
    MOE_GPA7 = 10140
    MOE_Graduate7 = 10141
    MOE_GradDate7 = 10142
    MOE_Degree8 = 10143
    MOE_Faculty8 = 10144
    MOE_Major8 = 10145
    MOE_GPA8 = 10146
    MOE_Graduate8 = 10147
    MOE_GradDate8 = 10148
    MOE_Degree9 = 10149
    MOE_Faculty9 = 10150
    MOE_Major9 = 10151
    ''' <summary>
    ''' Entries 9 and 10 have no GPA or Graduate members. The numbers 10152, 10153, 10158 and 10159
    ''' therefore have no DataFieldType name, and GradDate keeps its Degree + 5 position.
    ''' </summary>
    MOE_GradDate9 = 10154
    MOE_Degree10 = 10155
    MOE_Faculty10 = 10156
    MOE_Major10 = 10157
    MOE_GradDate10 = 10160
    ''' <summary>
    ''' The update value comes right after the last slot of entry 10 (10155 + 6 = 10161).
    ''' </summary>
    MOE_Update = 10161
End Enum

#Region "Data Structure"
''' <summary>
''' Members are declared out of numeric order here. Enumerating the values with [Enum].GetValues
''' sorts them by number, so the order is 1191, 1192, 1193 and then 1202, not the declaration order.
''' </summary>
Public Enum DataField_MOI_Block1_v0001 As UInteger
    Address = 1202
    FP1Type = 1191
    FP2Type = 1192
    PIN1Encrypt = 1193
End Enum

''' <summary>
''' This is v0001 with RCode_CardControl (1194) added. The numbers of all four earlier members are
''' unchanged.
''' </summary>
Public Enum DataField_MOI_Block1_v0002 As UInteger
    Address = 1202
    FP1Type = 1191
    FP2Type = 1192
    PIN1Encrypt = 1193
    RCode_CardControl = 1194
End Enum

''' <summary>
''' Holds the contiguous run 1101–1115 from DataFieldType, ending with this version's sign member at
''' 1115.
''' </summary>
Public Enum DataField_MOI_Block1_v0003 As UInteger
    PID = 1101
    NameTH = 1102
    NameEN = 1103
    DOB = 1104
    Sex = 1105
    DocNo = 1106
    IssuePlace = 1107
    IssueCode = 1108
    IssueDate = 1109
    ExpireDate = 1110
    CardType = 1111
    ImageFace = 1112
    AddressOnCard = 1113
    DocNoFull = 1114
    MOI_Block1_v0003_Sign = 1115
End Enum

''' <summary>
''' Same numbers as v0003. The only difference is the name of the last member, which still resolves
''' to 1115.
''' </summary>
Public Enum DataField_MOI_Block1_v0004 As UInteger
    PID = 1101
    NameTH = 1102
    NameEN = 1103
    DOB = 1104
    Sex = 1105
    DocNo = 1106
    IssuePlace = 1107
    IssueCode = 1108
    IssueDate = 1109
    ExpireDate = 1110
    CardType = 1111
    ImageFace = 1112
    AddressOnCard = 1113
    DocNoFull = 1114
    MOI_Block1_v0004_Sign = 1115
End Enum

''' <summary>
''' Covers 1101–1112, which is the v0003 layout without AddressOnCard, DocNoFull and the sign value.
''' </summary>
Public Enum DataField_MOI_Block2_v0001 As UInteger
    PID = 1101
    NameTH = 1102
    NameEN = 1103
    DOB = 1104
    Sex = 1105
    DocNo = 1106
    IssuePlace = 1107
    IssueCode = 1108
    IssueDate = 1109
    ExpireDate = 1110
    CardType = 1111
    ImageFace = 1112
End Enum

''' <summary>
''' CardRound is declared between CardType and ImageFace. By number (1195) it sorts after ImageFace
''' (1112), so enumerating the values gives ImageFace before CardRound.
''' </summary>
Public Enum DataField_MOI_Block2_v0002 As UInteger
    PID = 1101
    NameTH = 1102
    NameEN = 1103
    DOB = 1104
    Sex = 1105
    DocNo = 1106
    IssuePlace = 1107
    IssueCode = 1108
    IssueDate = 1109
    ExpireDate = 1110
    CardType = 1111
    CardRound = 1195
    ImageFace = 1112
End Enum


''' <summary>
''' Holds the full 1201–1214 sub-range in numeric order.
''' </summary>
Public Enum DataField_MOI_Block2_v0003 As UInteger
    HID = 1201
    Address = 1202
    RDescHouse = 1203
    NAT = 1204
    Religion = 1205
    FID = 1206
    FaName = 1207
    FNAT = 1208
    MID = 1209
    MaName = 1210
    MNAT = 1211
    MoveInDate = 1212
    MOI_Block2_v0003_Sign = 1213
    MOI_v0003_Update = 1214
End Enum

''' <summary>
''' Draws on four sections plus 1391. Sorted by value, the order is 1204–1211, then 1391, then
''' 2101–2104, then 3103–3108, then 4101–4108. The update member therefore lands between the parent
''' fields and the birth fields, not at the end.
''' </summary>
Public Enum DataField_MOI_Block3_v0001 As UInteger
    NAT = 1204
    Religion = 1205
    FID = 1206
    FaName = 1207
    FNAT = 1208
    MID = 1209
    MaName = 1210
    MNAT = 1211
    ''' <summary>
    ''' Only the date and name values of each change are listed (3103, 3104, 3107, 3108). The number
    ''' and RCodeDesc values 3101, 3102, 3105 and 3106 are left out.
    ''' </summary>
    ChangeFNameDate = 3103
    ChangeFName = 3104
    ChangeLNameDate = 3107
    ChangeLName = 3108
    CoPID = 4101
    CoName = 4102
    MarryDate = 4103
    MarryNo = 4104
    MarryRCodeDesc = 4105
    DivorceDate = 4106
    DivorceNo = 4107
    DivorceRCodeDesc = 4108
    BornPlace = 2101
    BornDate = 2102
    BornMoveIn = 2103
    BornMoveInDate = 2104
    MOI_v0001_Update = 1391
End Enum

''' <summary>
''' Mirrors section 2 of DataFieldType one to one, from 2101 to 2111.
''' </summary>
Public Enum DataField_MOI2_Block1_v0003 As UInteger
    BornPlace = 2101
    BornDate = 2102
    BornMoveIn = 2103
    BornMoveInDate = 2104
    BornInfPID = 2105
    BornInfName = 2106
    BornInfRelation = 2107
    BornRCodeDesc = 2108
    BornOfficer = 2109
    MOI2_Block1_v0003_Sign = 2110
    MOI2_Update = 2111
End Enum

''' <summary>
''' Mirrors section 3 one to one, from 3101 to 3110.
''' </summary>
Public Enum DataField_MOI3_Block1_v0003 As UInteger
    ChangeFNameNo = 3101
    ChangeFNameRCodeDesc = 3102
    ChangeFNameDate = 3103
    ChangeFName = 3104
    ChangeLNameNo = 3105
    ChangeLNameRCodeDesc = 3106
    ChangeLNameDate = 3107
    ChangeLName = 3108
    MOI3_Block1_v0003_Sign = 3109
    MOI3_Update = 3110
End Enum

''' <summary>
''' Mirrors section 4 one to one, from 4101 to 4110.
''' </summary>
Public Enum DataField_MOI4_Block1_v0003 As UInteger
    CoPID = 4101
    CoName = 4102
    MarryDate = 4103
    MarryNo = 4104
    MarryRCodeDesc = 4105
    DivorceDate = 4106
    DivorceNo = 4107
    DivorceRCodeDesc = 4108
    MOI4_Block1_v0003_Sign = 4109
    MOI4_Update = 4110
End Enum

''' <summary>
''' Only three members, all in the 1251–1253 sub-range of section 1.
''' </summary>
Public Enum DataField_MOI5_Block1_v0001 As UInteger
    HID_Public = 1251
    Address_Public = 1252
    MOI5_Update = 1253
End Enum

''' <summary>
''' Covers 9101–9120, which stops before the DT7 pair.
''' </summary>
Public Enum DataField_NEP_Block1_v0001 As UInteger
    NEP_DisabilityStatus = 9101
    NEP_RegdateNEP = 9102
    NEP_RegdateNHSO = 9103
    NEP_RegdateSSI = 9104
    NEP_Transdate = 9105
    NEP_DT1 = 9106
    NEP_DT1Desc = 9107
    NEP_DT2 = 9108
    NEP_DT2Desc = 9109
    NEP_DT3 = 9110
    NEP_DT3Desc = 9111
    NEP_DT4 = 9112
    NEP_DT4Desc = 9113
    NEP_DT5 = 9114
    NEP_DT5Desc = 9115
    NEP_DT6 = 9116
    NEP_DT6Desc = 9117
    NEP_GuardianPID = 9118
    NEP_GuardianRelation = 9119
    NEP_BDStatus = 9120
End Enum

''' <summary>
''' This is v0001 with the DT7 pair (9121, 9122) added after BDStatus.
''' </summary>
Public Enum DataField_NEP_Block1_v0002 As UInteger
    NEP_DisabilityStatus = 9101
    NEP_RegdateNEP = 9102
    NEP_RegdateNHSO = 9103
    NEP_RegdateSSI = 9104
    NEP_Transdate = 9105
    NEP_DT1 = 9106
    NEP_DT1Desc = 9107
    NEP_DT2 = 9108
    NEP_DT2Desc = 9109
    NEP_DT3 = 9110
    NEP_DT3Desc = 9111
    NEP_DT4 = 9112
    NEP_DT4Desc = 9113
    NEP_DT5 = 9114
    NEP_DT5Desc = 9115
    NEP_DT6 = 9116
    NEP_DT6Desc = 9117
    NEP_GuardianPID = 9118
    NEP_GuardianRelation = 9119
    NEP_BDStatus = 9120
    NEP_DT7 = 9121
    NEP_DT7Desc = 9122
End Enum

''' <summary>
''' Covers 6101–6109.
''' </summary>
Public Enum DataField_NHSO_Block1_v0001 As UInteger
    NHSO_Privilege = 6101
    NHSO_SubPrivilege = 6102
    NHSO_Hospital1 = 6103
    NHSO_Hospital2 = 6104
    NHSO_Pay = 6105
    NHSO_IssueDate = 6106
    NHSO_ExpireDate = 6107
    NHSO_Update = 6108
    NHSO_Change = 6109
End Enum

''' <summary>
''' Keeps every v0001 member at its old number and continues contiguously from 6110 to 6118.
''' </summary>
Public Enum DataField_NHSO_Block1_v0002 As UInteger
    NHSO_Privilege = 6101
    NHSO_SubPrivilege = 6102
    NHSO_Hospital1 = 6103
    NHSO_Hospital2 = 6104
    NHSO_Pay = 6105
    NHSO_IssueDate = 6106
    NHSO_ExpireDate = 6107
    NHSO_Update = 6108
    NHSO_Change = 6109
    NHSO_CardID = 6110
    NHSO_CCCode = 6111
    NHSO_CCDesc = 6112
    NHSO_MainINSCLCode = 6113
    NHSO_SubINSCLCode = 6114
    NHSO_HMainCode = 6115
    NHSO_HSubCode = 6116
    NHSO_HMainOPCode = 6117
    NHSO_HMainOPDesc = 6118
End Enum

''' <summary>
''' Covers 5101–5105, ending with the update value.
''' </summary>
Public Enum DataField_WVOT_Block1_v0001 As UInteger
    WVOT_Level = 5101
    WVOT_No = 5102
    WVOT_JoinWar = 5103
    WVOT_Medal = 5104
    WVOT_Update = 5105
End Enum

''' <summary>
''' Adds 5106–5110 after the update value, so in this version WVOT_Update is no longer the highest
''' number.
''' </summary>
Public Enum DataField_WVOT_Block1_v0002 As UInteger
    WVOT_Level = 5101
    WVOT_No = 5102
    WVOT_JoinWar = 5103
    WVOT_Medal = 5104
    WVOT_Update = 5105
    WVOT_Army = 5106
    WVOT_Salary = 5107
    WVOT_Deform = 5108
    WVOT_PensionNormal = 5109
    WVOT_PensionSpecial = 5110
End Enum

''' <summary>
''' Covers 7101–7106.
''' </summary>
Public Enum DataField_MOA_Block1_v0001 As UInteger
    MOA_Status = 7101
    MOA_Name = 7102
    MOA_PID = 7103
    MOA_ID = 7104
    MOA_Place = 7105
    MOA_Update = 7106
End Enum

''' <summary>
''' Drops MOA_Name (7102) and MOA_PID (7103) from v0001 while keeping the other members at their
''' numbers. It then adds 7107–7186.
''' </summary>
Public Enum DataField_MOA_Block1_v0002 As UInteger
    MOA_Status = 7101
    MOA_ID = 7104
    MOA_Place = 7105
    MOA_Update = 7106
    MOA_Occu1 = 7107
    MOA_Occu2 = 7108
    MOA_AreaSize = 7109
    MOA_AreaSizeRent = 7110
    MOA_AreaSizeOther = 7111
    ''' <summary>
    ''' The ten Activity1 groups follow the six-step layout, so Code n = 7112 + 6 × (n − 1).
    ''' </summary>
    MOA_Activity1_Code1 = 7112
    MOA_Activity1_Area1 = 7113
    MOA_Activity1_Unit1 = 7114
    MOA_Activity1_Date1 = 7115
    MOA_Activity1_Zone1 = 7116
    MOA_Activity1_Certificate1 = 7117
    MOA_Activity1_Code2 = 7118
    MOA_Activity1_Area2 = 7119
    MOA_Activity1_Unit2 = 7120
    MOA_Activity1_Date2 = 7121
    MOA_Activity1_Zone2 = 7122
    MOA_Activity1_Certificate2 = 7123
    MOA_Activity1_Code3 = 7124
    MOA_Activity1_Area3 = 7125
    MOA_Activity1_Unit3 = 7126
    MOA_Activity1_Date3 = 7127
    MOA_Activity1_Zone3 = 7128
    MOA_Activity1_Certificate3 = 7129
    MOA_Activity1_Code4 = 7130
    MOA_Activity1_Area4 = 7131
    MOA_Activity1_Unit4 = 7132
    MOA_Activity1_Date4 = 7133
    MOA_Activity1_Zone4 = 7134
    MOA_Activity1_Certificate4 = 7135
    MOA_Activity1_Code5 = 7136
    MOA_Activity1_Area5 = 7137
    MOA_Activity1_Unit5 = 7138
    MOA_Activity1_Date5 = 7139
    MOA_Activity1_Zone5 = 7140
    MOA_Activity1_Certificate5 = 7141
    MOA_Activity1_Code6 = 7142
    MOA_Activity1_Area6 = 7143
    MOA_Activity1_Unit6 = 7144
    MOA_Activity1_Date6 = 7145
    MOA_Activity1_Zone6 = 7146
    MOA_Activity1_Certificate6 = 7147
    MOA_Activity1_Code7 = 7148
    MOA_Activity1_Area7 = 7149
    MOA_Activity1_Unit7 = 7150
    MOA_Activity1_Date7 = 7151
    MOA_Activity1_Zone7 = 7152
    MOA_Activity1_Certificate7 = 7153
    MOA_Activity1_Code8 = 7154
    MOA_Activity1_Area8 = 7155
    MOA_Activity1_Unit8 = 7156
    MOA_Activity1_Date8 = 7157
    MOA_Activity1_Zone8 = 7158
    MOA_Activity1_Certificate8 = 7159
    MOA_Activity1_Code9 = 7160
    MOA_Activity1_Area9 = 7161
    MOA_Activity1_Unit9 = 7162
    MOA_Activity1_Date9 = 7163
    MOA_Activity1_Zone9 = 7164
    MOA_Activity1_Certificate9 = 7165
    MOA_Activity1_Code10 = 7166
    MOA_Activity1_Area10 = 7167
    MOA_Activity1_Unit10 = 7168
    MOA_Activity1_Date10 = 7169
    MOA_Activity1_Zone10 = 7170
    MOA_Activity1_Certificate10 = 7171
    ''' <summary>
    ''' The five Activity2 groups follow the three-step layout from 7172.
    ''' </summary>
    MOA_Activity2_Code1 = 7172
    MOA_Activity2_Area1 = 7173
    MOA_Activity2_Unit1 = 7174
    MOA_Activity2_Code2 = 7175
    MOA_Activity2_Area2 = 7176
    MOA_Activity2_Unit2 = 7177
    MOA_Activity2_Code3 = 7178
    MOA_Activity2_Area3 = 7179
    MOA_Activity2_Unit3 = 7180
    MOA_Activity2_Code4 = 7181
    MOA_Activity2_Area4 = 7182
    MOA_Activity2_Unit4 = 7183
    MOA_Activity2_Code5 = 7184
    MOA_Activity2_Area5 = 7185
    MOA_Activity2_Unit5 = 7186
End Enum


''' <summary>
''' A one-to-one copy of section 8, from 8101 to 8131.
''' </summary>
Public Enum DataField_MOD_Block1_v0001 As UInteger
    MOD_PID = 8101
    MOD_RegisDate = 8102
    MOD_AddrHNo = 8103
    MOD_AddrTT = 8104
    MOD_AddrAA = 8105
    MOD_AddrCC = 8106
    MOD_SelectYear = 8107
    MOD_SelectType = 8108
    MOD_SelectResult = 8109
    MOD_StdID = 8110
    MOD_StdLv = 8111
    MOD_StdYear = 8112
    MOD_StdDocNo = 8113
    MOD_StdDocNoDate = 8114
    MOD_InGroupDate = 8115
    MOD_Department = 8116
    MOD_Rank = 8117
    MOD_Logo = 8118
    MOD_Group = 8119
    MOD_Unit2_3 = 8120
    MOD_Unit5 = 8121
    MOD_CallDate = 8122
    MOD_CallResult = 8123
    MOD_BodyChkDate = 8124
    MOD_BodyChkResult = 8125
    MOD_ReserveType = 8126
    MOD_Reserve1Date = 8127
    MOD_Reserve2Date = 8128
    MOD_Reserve3Date = 8129
    MOD_RetireDate = 8130
    MOD_Update = 8131
End Enum

''' <summary>
''' Lists Degree, Faculty, Major and GradDate for all ten entries, skipping the GPA and Graduate
''' numbers. For entry 1 that means 10101–10103 and 10106, with 10104 and 10105 absent.
''' </summary>
Public Enum DataField_MOE_Block1_v0001 As UInteger
    MOE_Degree1 = 10101
    MOE_Faculty1 = 10102
    MOE_Major1 = 10103
    ''' <summary>
    ''' GradDate stays at Degree + 5 even though the two numbers between them are not listed.
    ''' </summary>
    MOE_GradDate1 = 10106
    MOE_Degree2 = 10107
    MOE_Faculty2 = 10108
    MOE_Major2 = 10109
    MOE_GradDate2 = 10112
    MOE_Degree3 = 10113
    MOE_Faculty3 = 10114
    MOE_Major3 = 10115
    MOE_GradDate3 = 10118
    MOE_Degree4 = 10119
    MOE_Faculty4 = 10120
    MOE_Major4 = 10121
    MOE_GradDate4 = 10124
    MOE_Degree5 = 10125
    MOE_Faculty5 = 10126
    MOE_Major5 = 10127
    MOE_GradDate5 = 10130
    MOE_Degree6 = 10131
    MOE_Faculty6 = 10132
    MOE_Major6 = 10133
    MOE_GradDate6 = 10136
    MOE_Degree7 = 10137
    MOE_Faculty7 = 10138
    MOE_Major7 = 10139
    MOE_GradDate7 = 10142
    MOE_Degree8 = 10143
    MOE_Faculty8 = 10144
    MOE_Major8 = 10145
    MOE_GradDate8 = 10148
    MOE_Degree9 = 10149
    MOE_Faculty9 = 10150
    MOE_Major9 = 10151
    MOE_GradDate9 = 10154
    MOE_Degree10 = 10155
    MOE_Faculty10 = 10156
    MOE_Major10 = 10157
    MOE_GradDate10 = 10160
    MOE_Update = 10161
End Enum


''' <summary>
''' Holds all six fields for entries 1 through 8 (10101–10148) and has no members for entries 9 and
''' 10.
''' </summary>
Public Enum DataField_MOE_Block1_v0002 As UInteger
    MOE_Degree1 = 10101
    MOE_Faculty1 = 10102
    MOE_Major1 = 10103
    MOE_GPA1 = 10104
    MOE_Graduate1 = 10105
    MOE_GradDate1 = 10106
    MOE_Degree2 = 10107
    MOE_Faculty2 = 10108
    MOE_Major2 = 10109
    MOE_GPA2 = 10110
    MOE_Graduate2 = 10111
    MOE_GradDate2 = 10112
    MOE_Degree3 = 10113
    MOE_Faculty3 = 10114
    MOE_Major3 = 10115
    MOE_GPA3 = 10116
    MOE_Graduate3 = 10117
    MOE_GradDate3 = 10118
    MOE_Degree4 = 10119
    MOE_Faculty4 = 10120
    MOE_Major4 = 10121
    MOE_GPA4 = 10122
    MOE_Graduate4 = 10123
    MOE_GradDate4 = 10124
    MOE_Degree5 = 10125
    MOE_Faculty5 = 10126
    MOE_Major5 = 10127
    MOE_GPA5 = 10128
    MOE_Graduate5 = 10129
    MOE_GradDate5 = 10130
    MOE_Degree6 = 10131
    MOE_Faculty6 = 10132
    MOE_Major6 = 10133
    MOE_GPA6 = 10134
    MOE_Graduate6 = 10135
    MOE_GradDate6 = 10136
    MOE_Degree7 = 10137
    MOE_Faculty7 = 10138
    MOE_Major7 = 10139
    MOE_GPA7 = 10140
    MOE_Graduate7 = 10141
    MOE_GradDate7 = 10142
    MOE_Degree8 = 10143
    MOE_Faculty8 = 10144
    MOE_Major8 = 10145
    MOE_GPA8 = 10146
    MOE_Graduate8 = 10147
    MOE_GradDate8 = 10148
    ''' <summary>
    ''' The update value stays at 10161 even though the last listed entry ends at 10148.
    ''' </summary>
    MOE_Update = 10161
End Enum

#End Region
