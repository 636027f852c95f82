''' <summary>
''' Describes one card type's data layout: which applets it exposes, which blocks each applet holds,
''' which layout versions each block may carry, and where each field lies inside a block of a given
''' version. The constructor rejects any other card type, then fills _Applets, _Blocks and
''' _BlockVersions by calling GetAppletList, GetBlockListInApplet and GetBlockVersionListInBlock in
''' that order; all three read _IncludePrivate, so it is set first. SetDataLayout is called
''' afterwards for one applet, block and version, and sends that choice to a single Append_ helper.
''' Each helper passes parallel lists of field ids, byte offsets and byte sizes to _DataDic.Append.
''' Applets MOI2, MOI3 and MOI4, and MOI's Block_2, are listed only when private data is requested.
''' </summary>
Public Class CardJTOP20IDv2L3
    Inherits BaseCard
    Private Const CARD_TYPE As TypeOfCardType = TypeOfCardType.Type_9_JTOP20IDv2L3

    ''' <summary>
    ''' Passes blnIncludePrivate = False, so the lists built cover 8 applets, each with Block_1
    ''' only.
    ''' </summary>
    Public Sub New(intCardType As Integer)
        Me.New(intCardType, False)
    End Sub

    ''' <summary>
    ''' Builds the applet, block and version lists once, here; nothing else in this class rebuilds
    ''' them. _DataDic is created at the end and gets no layout from this constructor: layouts are
    ''' added later, one version at a time, through SetDataLayout.
    ''' </summary>
    Public Sub New(intCardType As Integer, blnIncludePrivate As Boolean)
        MyBase.New(intCardType)
        ' The base constructor runs first and the check uses _TypeOfCard after it, so any card
        ' type other than Type_9_JTOP20IDv2L3 ends construction with an exception before any list
        ' is filled.
        If _TypeOfCard <> TypeOfCardType.Type_9_JTOP20IDv2L3 Then Throw New Exception("Card Type ไม่ถูกต้อง")
        ' Must come before GetAppletList, because that call and GetBlockListInApplet choose
        ' between their public and public-plus-private lists from this flag.
        _IncludePrivate = blnIncludePrivate
        ' Appends to _Applets rather than replacing it, so this constructor is the only place it
        ' should run for an instance.
        GetAppletList()
        ' Walks applets in the order GetAppletList added them. Example with private data: MOI
        ' gives Block_1 and Block_2, MOI2 to MOI4 give Block_1 each, and each of those blocks gets
        ' its version list from GetBlockVersionListInBlock.
        For Each AppletID In _Applets
            _Blocks.Add(AppletID, GetBlockListInApplet(AppletID))
            ' One inner map per applet, from block id to the versions that block may be laid out
            ' in, for example Block_1 to {3, 4} for MOI.
            Dim dicBlockVersion As New Dictionary(Of BlockIDType, List(Of UInt16))
            For Each BlockID In _Blocks(AppletID)
                ' dicBlockVersion.Add throws on a repeated block id, so GetBlockListInApplet must
                ' not list a block twice. GetBlockVersionListInBlock throws for a block it has no
                ' versions for, so every listed block needs an entry there too.
                dicBlockVersion.Add(BlockID, GetBlockVersionListInBlock(AppletID, BlockID))
            Next
            ' Keyed by the same applet id as _Blocks, so both maps hold the same set of applets
            ' once the loop ends.
            _BlockVersions.Add(AppletID, dicBlockVersion)
        Next
        ' Every Append_ helper writes into this object, so it has to exist before SetDataLayout is
        ' first called.
        _DataDic = New DataFieldDic()
    End Sub

    ''' <summary>
    ''' Picks the layout by applet, then block, then version, and appends that version's fields to
    ''' _DataDic, returning True. VB Select Case does not fall through, so a combination with no
    ''' matching arm leaves every Select and reaches Return False without touching _DataDic.
    ''' Example: MOI, Block_2, version 4 matches the applet and block arms but no version arm, so
    ''' the result is False. _IncludePrivate is not checked here, so private applets' layouts can
    ''' still be appended. The versions handled here are the same as those listed in
    ''' GetBlockVersionListInBlock; a version added to one should be added to the other.
    ''' </summary>
    Public Overrides Function SetDataLayout(AppletID As AppletIDType, BlockID As BlockIDType, BlockVersion As UInt16) As Boolean
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 3
                                ' Versions 3 and 4 of MOI Block_1 append the same offsets and
                                ' sizes; only the enum type naming the fields differs.
                                Append_MOI_Block1_v0003()
                                Return True
                            Case 4
                                Append_MOI_Block1_v0004()
                                Return True
                        End Select
                    Case BlockIDType.Block_2
                        Select Case BlockVersion
                            Case 3
                                ' Only reachable for MOI Block_2 version 3; a caller gets this
                                ' block from the lists only when private data was included.
                                Append_MOI_Block2_v0003()
                                Return True
                        End Select
                End Select

            Case AppletIDType.Applet_2_MOI2
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 3
                                Append_MOI2_Block1_v0003()
                                Return True
                        End Select
                End Select

            Case AppletIDType.Applet_3_MOI3
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 3
                                Append_MOI3_Block1_v0003()
                                Return True
                        End Select
                End Select

            Case AppletIDType.Applet_4_MOI4
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 3
                                Append_MOI4_Block1_v0003()
                                Return True
                        End Select
                End Select

            Case AppletIDType.Applet_5_WVOT
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 2
                                Append_WVOT_Block1_v0002()
                                Return True
                        End Select
                End Select

            Case AppletIDType.Applet_6_NHSO
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 2
                                Append_NHSO_Block1_v0002()
                                Return True
                        End Select
                End Select

            Case AppletIDType.Applet_7_MOA
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 2
                                Append_MOA_Block1_v0002()
                                Return True
                        End Select
                End Select

            Case AppletIDType.Applet_8_MOD
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 1
                                Append_MOD_Block1_v0001()
                                Return True
                        End Select
                End Select

            Case AppletIDType.Applet_9_NEP
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 1
                                Append_NEP_Block1_v0001()
                                Return True
                            Case 2
                                ' NEP version 2 keeps all version 1 fields in place and adds two
                                ' more after them, so either version can be chosen from the same
                                ' block list.
                                Append_NEP_Block1_v0002()
                                Return True
                        End Select
                End Select

            Case AppletIDType.Applet_10_MOE
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 1
                                Append_MOE_Block1_v0001()
                                Return True
                            Case 2
                                ' MOE version 2 is not a superset of version 1: field positions
                                ' differ after the first few, so the two layouts cannot be
                                ' swapped.
                                Append_MOE_Block1_v0002()
                                Return True
                        End Select
                End Select

            Case AppletIDType.Applet_11_MOI5
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 1
                                Append_MOI5_Block1_v0001()
                                Return True
                        End Select
                End Select

        End Select
        ' Reached for any applet, block or version without a case above, including unknown applet
        ' ids.
        Return False
    End Function

    ''' <summary>
    ''' Fills _Applets from one of two fixed arrays, picked by _IncludePrivate: 8 public applets, or
    ''' 11 applets with MOI2, MOI3 and MOI4 placed right after MOI. Array order becomes the order
    ''' the constructor walks applets in.
    ''' </summary>
    Friend Overrides Sub GetAppletList()
        Dim PublicApplets As AppletIDType() =
            {
                AppletIDType.Applet_1_MOI,
                AppletIDType.Applet_5_WVOT,
                AppletIDType.Applet_6_NHSO,
                AppletIDType.Applet_7_MOA,
                AppletIDType.Applet_8_MOD,
                AppletIDType.Applet_9_NEP,
                AppletIDType.Applet_10_MOE,
                AppletIDType.Applet_11_MOI5
            }

        ' Holds every public applet in the same relative order as PublicApplets, with only the
        ' three private applets added.
        Dim PublicAndPrivateApplets As AppletIDType() =
            {
                AppletIDType.Applet_1_MOI,
                AppletIDType.Applet_2_MOI2,
                AppletIDType.Applet_3_MOI3,
                AppletIDType.Applet_4_MOI4,
                AppletIDType.Applet_5_WVOT,
                AppletIDType.Applet_6_NHSO,
                AppletIDType.Applet_7_MOA,
                AppletIDType.Applet_8_MOD,
                AppletIDType.Applet_9_NEP,
                AppletIDType.Applet_10_MOE,
                AppletIDType.Applet_11_MOI5
            }

        ' AddRange keeps whatever _Applets already holds, so a second call lists each applet
        ' twice.
        _Applets.AddRange(If(_IncludePrivate, PublicAndPrivateApplets, PublicApplets))
    End Sub

    ''' <summary>
    ''' Returns a new list for each call, so callers may change it without affecting later calls. An
    ''' applet with no case here returns an empty list, and so do MOI2, MOI3 and MOI4 when
    ''' _IncludePrivate is False.
    ''' </summary>
    Friend Overrides Function GetBlockListInApplet(AppletID As AppletIDType) As List(Of BlockIDType)
        Dim lst As New List(Of BlockIDType)
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                Dim PublicBlocks As BlockIDType() = {BlockIDType.Block_1}

                Dim PublicAndPrivateBlocks As BlockIDType() = {BlockIDType.Block_1, BlockIDType.Block_2}

                ' With private data MOI yields {Block_1, Block_2}; without it only {Block_1}.
                lst.AddRange(If(_IncludePrivate, PublicAndPrivateBlocks, PublicBlocks))
            ' These three applets have blocks only in the private view; in the public view they
            ' are also missing from _Applets, so this empty list is not reached from the
            ' constructor.
            Case AppletIDType.Applet_2_MOI2 : If _IncludePrivate Then lst.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_3_MOI3 : If _IncludePrivate Then lst.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_4_MOI4 : If _IncludePrivate Then lst.Add(BlockIDType.Block_1)
            ' The remaining public applets carry a single block, Block_1, in both views.
            Case AppletIDType.Applet_5_WVOT : lst.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_6_NHSO : lst.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_7_MOA : lst.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_8_MOD : lst.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_9_NEP : lst.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_10_MOE : lst.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_11_MOI5 : lst.Add(BlockIDType.Block_1)
        End Select
        Return lst
    End Function

    ''' <summary>
    ''' Builds a block-to-versions table for the given applet only, then looks up BlockID in it.
    ''' Example: MOI with Block_1 returns {3, 4}; NEP with Block_1 returns {1, 2}. Asking for a
    ''' block the applet lacks, such as MOI2 with Block_2, or for an applet with no case, finds no
    ''' key and the lookup throws KeyNotFoundException.
    ''' </summary>
    Friend Overrides Function GetBlockVersionListInBlock(AppletID As AppletIDType, BlockID As BlockIDType) As List(Of UInt16)
        ' Rebuilt on each call and thrown away afterwards; nothing outside this call shares it.
        Dim VersionDic As New Dictionary(Of BlockIDType, UInt16())

        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                ' The version numbers here must match the version arms in SetDataLayout, or a
                ' listed version would return False there.
                Dim Block1Version As UInt16() = {3, 4}
                Dim Block2Version As UInt16() = {3}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
                VersionDic.Add(BlockIDType.Block_2, Block2Version)
            Case AppletIDType.Applet_2_MOI2
                Dim Block1Version As UInt16() = {3}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
            Case AppletIDType.Applet_3_MOI3
                Dim Block1Version As UInt16() = {3}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
            Case AppletIDType.Applet_4_MOI4
                Dim Block1Version As UInt16() = {3}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
            Case AppletIDType.Applet_5_WVOT
                Dim Block1Version As UInt16() = {2}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
            Case AppletIDType.Applet_6_NHSO
                Dim Block1Version As UInt16() = {2}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
            Case AppletIDType.Applet_7_MOA
                Dim Block1Version As UInt16() = {2}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
            Case AppletIDType.Applet_8_MOD
                Dim Block1Version As UInt16() = {1}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
            Case AppletIDType.Applet_9_NEP
                Dim Block1Version As UInt16() = {1, 2}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
            Case AppletIDType.Applet_10_MOE
                Dim Block1Version As UInt16() = {1, 2}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
            Case AppletIDType.Applet_11_MOI5
                Dim Block1Version As UInt16() = {1}
                VersionDic.Add(BlockIDType.Block_1, Block1Version)
        End Select
        ' ToList returns a new list each time, so a caller changing it does not change the arrays
        ' above.
        Return VersionDic(BlockID).ToList

    End Function

    ''' <summary>
    ''' Fields are packed back to back from offset 4: each offset equals the previous offset plus
    ''' the previous size. Example: PID at 4 with 13 bytes puts NameTH at 17; NameTH's 100 bytes put
    ''' NameEN at 117; ImageFace at 377 with 5120 bytes puts AddressOnCard at 5497.
    ''' </summary>
    Private Sub Append_MOI_Block1_v0003()
        Dim DataFieldIDList As DataField_MOI_Block1_v0003() = {
                DataField_MOI_Block1_v0003.PID,
                DataField_MOI_Block1_v0003.NameTH,
                DataField_MOI_Block1_v0003.NameEN,
                DataField_MOI_Block1_v0003.DOB,
                DataField_MOI_Block1_v0003.Sex,
                DataField_MOI_Block1_v0003.DocNo,
                DataField_MOI_Block1_v0003.IssuePlace,
                DataField_MOI_Block1_v0003.IssueCode,
                DataField_MOI_Block1_v0003.IssueDate,
                DataField_MOI_Block1_v0003.ExpireDate,
                DataField_MOI_Block1_v0003.CardType,
            DataField_MOI_Block1_v0003.ImageFace,
            DataField_MOI_Block1_v0003.AddressOnCard,
                DataField_MOI_Block1_v0003.DocNoFull,
                DataField_MOI_Block1_v0003.MOI_Block1_v0003_Sign
            }

        ' The last field, MOI_Block1_v0003_Sign, starts at 5671 and takes 256 bytes, so the layout
        ' runs to byte 5926; bytes 0 to 3 belong to no field.
        Dim OffsetList As UInteger() = {4, 17, 117, 217, 225, 226, 246, 346, 359, 367, 375, 377, 5497, 5657, 5671}
        ' Entry i here is the byte length of field i in DataFieldIDList; all three arrays have 15
        ' entries and must stay the same length and in the same order.
        Dim SizeList As UInteger() = {13, 100, 100, 8, 1, 20, 100, 13, 8, 8, 2, 5120, 160, 14, 256}
        ' The enum array is handed over as a List(Of UInteger), so the field ids reach _DataDic as
        ' numbers, paired by position with the offsets and sizes.
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_1_MOI, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' Same offsets and sizes as version 3 (15 fields from 4 to 5926); only the field enum differs,
    ''' so changing one layout means checking the other.
    ''' </summary>
    Private Sub Append_MOI_Block1_v0004()
        Dim DataFieldIDList As DataField_MOI_Block1_v0004() = {
                DataField_MOI_Block1_v0004.PID,
                DataField_MOI_Block1_v0004.NameTH,
                DataField_MOI_Block1_v0004.NameEN,
                DataField_MOI_Block1_v0004.DOB,
                DataField_MOI_Block1_v0004.Sex,
                DataField_MOI_Block1_v0004.DocNo,
                DataField_MOI_Block1_v0004.IssuePlace,
                DataField_MOI_Block1_v0004.IssueCode,
                DataField_MOI_Block1_v0004.IssueDate,
                DataField_MOI_Block1_v0004.ExpireDate,
                DataField_MOI_Block1_v0004.CardType,
            DataField_MOI_Block1_v0004.ImageFace,
            DataField_MOI_Block1_v0004.AddressOnCard,
                DataField_MOI_Block1_v0004.DocNoFull,
                DataField_MOI_Block1_v0004.MOI_Block1_v0004_Sign
            }

        Dim OffsetList As UInteger() = {4, 17, 117, 217, 225, 226, 246, 346, 359, 367, 375, 377, 5497, 5657, 5671}
        Dim SizeList As UInteger() = {13, 100, 100, 8, 1, 20, 100, 13, 8, 8, 2, 5120, 160, 14, 256}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_1_MOI, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' Packed from 4 with no gaps: HID 4+11 = 15 for Address, 15+160 = 175 for RDescHouse, up to
    ''' MOI_Block2_v0003_Sign at 489 with 256 bytes and MOI_v0003_Update at 745 with 8, ending at
    ''' byte 752.
    ''' </summary>
    Private Sub Append_MOI_Block2_v0003()
        Dim DataFieldIDList As DataField_MOI_Block2_v0003() = {
                DataField_MOI_Block2_v0003.HID,
                DataField_MOI_Block2_v0003.Address,
                DataField_MOI_Block2_v0003.RDescHouse,
                DataField_MOI_Block2_v0003.NAT,
                DataField_MOI_Block2_v0003.Religion,
                DataField_MOI_Block2_v0003.FID,
                DataField_MOI_Block2_v0003.FaName,
                DataField_MOI_Block2_v0003.FNAT,
                DataField_MOI_Block2_v0003.MID,
                DataField_MOI_Block2_v0003.MaName,
                DataField_MOI_Block2_v0003.MNAT,
                DataField_MOI_Block2_v0003.MoveInDate,
            DataField_MOI_Block2_v0003.MOI_Block2_v0003_Sign,
            DataField_MOI_Block2_v0003.MOI_v0003_Update
            }
        ' 14 offsets matching the 14 fields above; each is the sum of the one before and its size,
        ' for example 255 + 13 = 268 for FaName.
        Dim OffsetList As UInteger() = {4, 15, 175, 215, 235, 255, 268, 348, 368, 381, 461, 481, 489, 745}
        Dim SizeList As UInteger() = {11, 160, 40, 20, 20, 13, 80, 20, 13, 80, 20, 8, 256, 8}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_1_MOI, BlockIDType.Block_2, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' Eleven packed fields from 4: BornPlace takes 150 bytes up to 153, BornDate starts at 154,
    ''' and the 256-byte sign at 563 puts MOI2_Update at 819.
    ''' </summary>
    Private Sub Append_MOI2_Block1_v0003()
        Dim DataFieldIDList As DataField_MOI2_Block1_v0003() = {
                DataField_MOI2_Block1_v0003.BornPlace,
                DataField_MOI2_Block1_v0003.BornDate,
                DataField_MOI2_Block1_v0003.BornMoveIn,
                DataField_MOI2_Block1_v0003.BornMoveInDate,
                DataField_MOI2_Block1_v0003.BornInfPID,
                DataField_MOI2_Block1_v0003.BornInfName,
                DataField_MOI2_Block1_v0003.BornInfRelation,
                DataField_MOI2_Block1_v0003.BornRCodeDesc,
                DataField_MOI2_Block1_v0003.BornOfficer,
            DataField_MOI2_Block1_v0003.MOI2_Block1_v0003_Sign,
            DataField_MOI2_Block1_v0003.MOI2_Update
            }

        ' Each offset adds the previous size to the previous offset, for example 333 + 80 = 413
        ' for BornInfRelation.
        Dim OffsetList As UInteger() = {4, 154, 162, 312, 320, 333, 413, 443, 483, 563, 819}
        Dim SizeList As UInteger() = {150, 8, 150, 8, 13, 80, 30, 40, 80, 256, 8}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_2_MOI2, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' Ten packed fields from 4. The first-name group (11, 40, 8, 60 bytes) spans 4 to 122 and the
    ''' last-name group repeats the same sizes from 123, so ChangeLName sits 119 bytes after
    ''' ChangeFName (63 and 182).
    ''' </summary>
    Private Sub Append_MOI3_Block1_v0003()
        Dim DataFieldIDList As DataField_MOI3_Block1_v0003() = {
                DataField_MOI3_Block1_v0003.ChangeFNameNo,
                DataField_MOI3_Block1_v0003.ChangeFNameRCodeDesc,
                DataField_MOI3_Block1_v0003.ChangeFNameDate,
                DataField_MOI3_Block1_v0003.ChangeFName,
                DataField_MOI3_Block1_v0003.ChangeLNameNo,
                DataField_MOI3_Block1_v0003.ChangeLNameRCodeDesc,
                DataField_MOI3_Block1_v0003.ChangeLNameDate,
                DataField_MOI3_Block1_v0003.ChangeLName,
            DataField_MOI3_Block1_v0003.MOI3_Block1_v0003_Sign,
            DataField_MOI3_Block1_v0003.MOI3_Update
            }

        ' The sign starts at 242 and takes 256 bytes, which puts MOI3_Update at 498 and the end of
        ' the block at byte 505.
        Dim OffsetList As UInteger() = {4, 15, 55, 63, 123, 134, 174, 182, 242, 498}
        Dim SizeList As UInteger() = {11, 40, 8, 60, 11, 40, 8, 60, 256, 8}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_3_MOI3, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' Ten packed fields from 4. The marriage and divorce groups have the same sizes (8, 15, 50),
    ''' so DivorceDate at 170 is 73 bytes after MarryDate at 97.
    ''' </summary>
    Private Sub Append_MOI4_Block1_v0003()
        Dim DataFieldIDList As DataField_MOI4_Block1_v0003() = {
                DataField_MOI4_Block1_v0003.CoPID,
                DataField_MOI4_Block1_v0003.CoName,
                DataField_MOI4_Block1_v0003.MarryDate,
                DataField_MOI4_Block1_v0003.MarryNo,
                DataField_MOI4_Block1_v0003.MarryRCodeDesc,
                DataField_MOI4_Block1_v0003.DivorceDate,
                DataField_MOI4_Block1_v0003.DivorceNo,
                DataField_MOI4_Block1_v0003.DivorceRCodeDesc,
            DataField_MOI4_Block1_v0003.MOI4_Block1_v0003_Sign,
            DataField_MOI4_Block1_v0003.MOI4_Update
            }

        ' 243 + 256 puts MOI4_Update at 499, so the layout ends at byte 506.
        Dim OffsetList As UInteger() = {4, 17, 97, 105, 120, 170, 178, 193, 243, 499}
        Dim SizeList As UInteger() = {13, 80, 8, 15, 50, 8, 15, 50, 256, 8}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_4_MOI4, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' Unlike the other layouts, this one starts at offset 0. Fields are packed up to WVOT_Update
    ''' (13 to 20); WVOT_Army then starts at 25, so bytes 21 to 24 belong to no field, and the last
    ''' four fields take one byte each up to byte 30.
    ''' </summary>
    Private Sub Append_WVOT_Block1_v0002()
        Dim DataFieldIDList As DataField_WVOT_Block1_v0002() = {
                DataField_WVOT_Block1_v0002.WVOT_Level,
                DataField_WVOT_Block1_v0002.WVOT_No,
                DataField_WVOT_Block1_v0002.WVOT_JoinWar,
                DataField_WVOT_Block1_v0002.WVOT_Medal,
                DataField_WVOT_Block1_v0002.WVOT_Update,
                DataField_WVOT_Block1_v0002.WVOT_Army,
                DataField_WVOT_Block1_v0002.WVOT_Salary,
                DataField_WVOT_Block1_v0002.WVOT_Deform,
                DataField_WVOT_Block1_v0002.WVOT_PensionNormal,
                DataField_WVOT_Block1_v0002.WVOT_PensionSpecial
            }

        ' Ten offsets for ten fields; a change here has to keep the gap before 25 as it is, since
        ' it is not derived from the sizes.
        Dim OffsetList As UInteger() = {0, 2, 9, 11, 13, 25, 27, 28, 29, 30}
        Dim SizeList As UInteger() = {2, 7, 2, 2, 8, 2, 1, 1, 1, 1}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_5_WVOT, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' Eighteen packed fields from 4. The first nine run to NHSO_Change at 349 (1 byte);
    ''' NHSO_CardID follows at 350, and NHSO_HMainOPDesc at 421 with 80 bytes ends the block at byte
    ''' 500.
    ''' </summary>
    Private Sub Append_NHSO_Block1_v0002()
        Dim DataFieldIDList As DataField_NHSO_Block1_v0002() = {
                DataField_NHSO_Block1_v0002.NHSO_Privilege,
                DataField_NHSO_Block1_v0002.NHSO_SubPrivilege,
                DataField_NHSO_Block1_v0002.NHSO_Hospital1,
                DataField_NHSO_Block1_v0002.NHSO_Hospital2,
                DataField_NHSO_Block1_v0002.NHSO_Pay,
                DataField_NHSO_Block1_v0002.NHSO_IssueDate,
                DataField_NHSO_Block1_v0002.NHSO_ExpireDate,
                DataField_NHSO_Block1_v0002.NHSO_Update,
                DataField_NHSO_Block1_v0002.NHSO_Change,
            DataField_NHSO_Block1_v0002.NHSO_CardID,
            DataField_NHSO_Block1_v0002.NHSO_CCCode,
            DataField_NHSO_Block1_v0002.NHSO_CCDesc,
            DataField_NHSO_Block1_v0002.NHSO_MainINSCLCode,
            DataField_NHSO_Block1_v0002.NHSO_SubINSCLCode,
            DataField_NHSO_Block1_v0002.NHSO_HMainCode,
            DataField_NHSO_Block1_v0002.NHSO_HSubCode,
            DataField_NHSO_Block1_v0002.NHSO_HMainOPCode,
            DataField_NHSO_Block1_v0002.NHSO_HMainOPDesc
            }

        ' Each offset is the previous offset plus the previous size, for example 394 + 9 = 403 and
        ' 403 + 9 = 412 for the 9-byte hospital code fields.
        Dim OffsetList As UInteger() = {4, 64, 164, 244, 324, 325, 333, 341, 349, 350, 365, 369, 389, 392, 394, 403, 412, 421}
        Dim SizeList As UInteger() = {60, 100, 80, 80, 1, 8, 8, 8, 1, 15, 4, 20, 3, 2, 9, 9, 9, 80}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_6_NHSO, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' 84 fields: nine header fields, ten Activity1 groups of six and five Activity2 groups of
    ''' three. Header fields run from MOA_Status at 4 to MOA_AreaSizeOther at 47 (8 bytes), so
    ''' Activity1 group 1 starts at 55.
    ''' </summary>
    Private Sub Append_MOA_Block1_v0002()
        Dim DataFieldIDList As DataField_MOA_Block1_v0002() = {
            DataField_MOA_Block1_v0002.MOA_Status,
            DataField_MOA_Block1_v0002.MOA_ID,
            DataField_MOA_Block1_v0002.MOA_Place,
            DataField_MOA_Block1_v0002.MOA_Update,
            DataField_MOA_Block1_v0002.MOA_Occu1,
            DataField_MOA_Block1_v0002.MOA_Occu2,
            DataField_MOA_Block1_v0002.MOA_AreaSize,
            DataField_MOA_Block1_v0002.MOA_AreaSizeRent,
            DataField_MOA_Block1_v0002.MOA_AreaSizeOther,
            DataField_MOA_Block1_v0002.MOA_Activity1_Code1,
            DataField_MOA_Block1_v0002.MOA_Activity1_Area1,
            DataField_MOA_Block1_v0002.MOA_Activity1_Unit1,
            DataField_MOA_Block1_v0002.MOA_Activity1_Date1,
            DataField_MOA_Block1_v0002.MOA_Activity1_Zone1,
            DataField_MOA_Block1_v0002.MOA_Activity1_Certificate1,
            DataField_MOA_Block1_v0002.MOA_Activity1_Code2,
            DataField_MOA_Block1_v0002.MOA_Activity1_Area2,
            DataField_MOA_Block1_v0002.MOA_Activity1_Unit2,
            DataField_MOA_Block1_v0002.MOA_Activity1_Date2,
            DataField_MOA_Block1_v0002.MOA_Activity1_Zone2,
            DataField_MOA_Block1_v0002.MOA_Activity1_Certificate2,
            DataField_MOA_Block1_v0002.MOA_Activity1_Code3,
            DataField_MOA_Block1_v0002.MOA_Activity1_Area3,
            DataField_MOA_Block1_v0002.MOA_Activity1_Unit3,
            DataField_MOA_Block1_v0002.MOA_Activity1_Date3,
            DataField_MOA_Block1_v0002.MOA_Activity1_Zone3,
            DataField_MOA_Block1_v0002.MOA_Activity1_Certificate3,
            DataField_MOA_Block1_v0002.MOA_Activity1_Code4,
            DataField_MOA_Block1_v0002.MOA_Activity1_Area4,
            DataField_MOA_Block1_v0002.MOA_Activity1_Unit4,
            DataField_MOA_Block1_v0002.MOA_Activity1_Date4,
            DataField_MOA_Block1_v0002.MOA_Activity1_Zone4,
            DataField_MOA_Block1_v0002.MOA_Activity1_Certificate4,
            DataField_MOA_Block1_v0002.MOA_Activity1_Code5,
            DataField_MOA_Block1_v0002.MOA_Activity1_Area5,
            DataField_MOA_Block1_v0002.MOA_Activity1_Unit5,
            DataField_MOA_Block1_v0002.MOA_Activity1_Date5,
            DataField_MOA_Block1_v0002.MOA_Activity1_Zone5,
            DataField_MOA_Block1_v0002.MOA_Activity1_Certificate5,
            DataField_MOA_Block1_v0002.MOA_Activity1_Code6,
            DataField_MOA_Block1_v0002.MOA_Activity1_Area6,
            DataField_MOA_Block1_v0002.MOA_Activity1_Unit6,
            DataField_MOA_Block1_v0002.MOA_Activity1_Date6,
            DataField_MOA_Block1_v0002.MOA_Activity1_Zone6,
            DataField_MOA_Block1_v0002.MOA_Activity1_Certificate6,
            DataField_MOA_Block1_v0002.MOA_Activity1_Code7,
            DataField_MOA_Block1_v0002.MOA_Activity1_Area7,
            DataField_MOA_Block1_v0002.MOA_Activity1_Unit7,
            DataField_MOA_Block1_v0002.MOA_Activity1_Date7,
            DataField_MOA_Block1_v0002.MOA_Activity1_Zone7,
            DataField_MOA_Block1_v0002.MOA_Activity1_Certificate7,
            DataField_MOA_Block1_v0002.MOA_Activity1_Code8,
            DataField_MOA_Block1_v0002.MOA_Activity1_Area8,
            DataField_MOA_Block1_v0002.MOA_Activity1_Unit8,
            DataField_MOA_Block1_v0002.MOA_Activity1_Date8,
            DataField_MOA_Block1_v0002.MOA_Activity1_Zone8,
            DataField_MOA_Block1_v0002.MOA_Activity1_Certificate8,
            DataField_MOA_Block1_v0002.MOA_Activity1_Code9,
            DataField_MOA_Block1_v0002.MOA_Activity1_Area9,
            DataField_MOA_Block1_v0002.MOA_Activity1_Unit9,
            DataField_MOA_Block1_v0002.MOA_Activity1_Date9,
            DataField_MOA_Block1_v0002.MOA_Activity1_Zone9,
            DataField_MOA_Block1_v0002.MOA_Activity1_Certificate9,
            DataField_MOA_Block1_v0002.MOA_Activity1_Code10,
            DataField_MOA_Block1_v0002.MOA_Activity1_Area10,
            DataField_MOA_Block1_v0002.MOA_Activity1_Unit10,
            DataField_MOA_Block1_v0002.MOA_Activity1_Date10,
            DataField_MOA_Block1_v0002.MOA_Activity1_Zone10,
            DataField_MOA_Block1_v0002.MOA_Activity1_Certificate10,
            DataField_MOA_Block1_v0002.MOA_Activity2_Code1,
            DataField_MOA_Block1_v0002.MOA_Activity2_Area1,
            DataField_MOA_Block1_v0002.MOA_Activity2_Unit1,
            DataField_MOA_Block1_v0002.MOA_Activity2_Code2,
            DataField_MOA_Block1_v0002.MOA_Activity2_Area2,
            DataField_MOA_Block1_v0002.MOA_Activity2_Unit2,
            DataField_MOA_Block1_v0002.MOA_Activity2_Code3,
            DataField_MOA_Block1_v0002.MOA_Activity2_Area3,
            DataField_MOA_Block1_v0002.MOA_Activity2_Unit3,
            DataField_MOA_Block1_v0002.MOA_Activity2_Code4,
            DataField_MOA_Block1_v0002.MOA_Activity2_Area4,
            DataField_MOA_Block1_v0002.MOA_Activity2_Unit4,
            DataField_MOA_Block1_v0002.MOA_Activity2_Code5,
            DataField_MOA_Block1_v0002.MOA_Activity2_Area5,
            DataField_MOA_Block1_v0002.MOA_Activity2_Unit5
        }
        ' An Activity1 group is 8 + 8 + 2 + 8 + 1 + 13 = 40 bytes, so group n starts at 55 + 40 ×
        ' (n − 1): group 10 at 415, ending at 454. Activity2 groups are 8 + 8 + 2 = 18 bytes from
        ' 455, so group 5 starts at 527 and its Unit field at 543 ends at byte 544.
        Dim OffsetList As UInteger() = {
            4, 5, 17, 21, 29, 30, 31, 39, 47, 55, 63, 71, 73, 81, 82, 95, 103, 111, 113, 121, 122, 135, 143, 151, 153, 161, 162, 175, 183, 191, 193, 201, 202, 215, 223, 231, 233,
            241, 242, 255, 263, 271, 273, 281, 282, 295, 303, 311, 313, 321, 322, 335, 343, 351, 353, 361, 362, 375, 383, 391, 393, 401, 402, 415, 423, 431, 433, 441, 442, 455, 463,
            471, 473, 481, 489, 491, 499, 507, 509, 517, 525, 527, 535, 543
            }

        ' The first row is the nine header sizes, the next rows repeat the six Activity1 sizes,
        ' and the last row repeats the three Activity2 sizes; 84 entries in total, in the same
        ' order as the field list.
        Dim SizeList As UInteger() = {
            1, 12, 4, 8, 1, 1, 8, 8, 8,
            8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13,
            8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13,
            8, 8, 2, 8, 8, 2, 8, 8, 2, 8, 8, 2, 8, 8, 2
            }
        ' Field ids, offsets and sizes are matched by position only, so adding a field means
        ' inserting into all three arrays at the same index.
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_7_MOA, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' 31 packed fields from 4: MOD_PID takes 13 bytes, MOD_RegisDate starts at 17, and MOD_Update
    ''' at 522 with 8 bytes ends the block at byte 529.
    ''' </summary>
    Private Sub Append_MOD_Block1_v0001()
        Dim DataFieldIDList As DataField_MOD_Block1_v0001() = {
                DataField_MOD_Block1_v0001.MOD_PID,
                DataField_MOD_Block1_v0001.MOD_RegisDate,
                DataField_MOD_Block1_v0001.MOD_AddrHNo,
                DataField_MOD_Block1_v0001.MOD_AddrTT,
                DataField_MOD_Block1_v0001.MOD_AddrAA,
                DataField_MOD_Block1_v0001.MOD_AddrCC,
                DataField_MOD_Block1_v0001.MOD_SelectYear,
                DataField_MOD_Block1_v0001.MOD_SelectType,
                DataField_MOD_Block1_v0001.MOD_SelectResult,
                DataField_MOD_Block1_v0001.MOD_StdID,
                DataField_MOD_Block1_v0001.MOD_StdLv,
                DataField_MOD_Block1_v0001.MOD_StdYear,
                DataField_MOD_Block1_v0001.MOD_StdDocNo,
                DataField_MOD_Block1_v0001.MOD_StdDocNoDate,
                DataField_MOD_Block1_v0001.MOD_InGroupDate,
                DataField_MOD_Block1_v0001.MOD_Department,
                DataField_MOD_Block1_v0001.MOD_Rank,
                DataField_MOD_Block1_v0001.MOD_Logo,
                DataField_MOD_Block1_v0001.MOD_Group,
                DataField_MOD_Block1_v0001.MOD_Unit2_3,
                DataField_MOD_Block1_v0001.MOD_Unit5,
                DataField_MOD_Block1_v0001.MOD_CallDate,
                DataField_MOD_Block1_v0001.MOD_CallResult,
                DataField_MOD_Block1_v0001.MOD_BodyChkDate,
                DataField_MOD_Block1_v0001.MOD_BodyChkResult,
                DataField_MOD_Block1_v0001.MOD_ReserveType,
                DataField_MOD_Block1_v0001.MOD_Reserve1Date,
                DataField_MOD_Block1_v0001.MOD_Reserve2Date,
                DataField_MOD_Block1_v0001.MOD_Reserve3Date,
                DataField_MOD_Block1_v0001.MOD_RetireDate,
                DataField_MOD_Block1_v0001.MOD_Update
            }

        ' Each offset adds the previous size, for example 284 + 50 = 334 and 334 + 50 = 384 for
        ' the two 50-byte unit fields that follow MOD_Group.
        Dim OffsetList As UInteger() = {4, 17, 25, 55, 85, 115, 145, 149, 150, 180, 190, 191, 195, 215, 223, 231, 246, 261, 274, 284, 334, 384, 392, 422, 430, 460, 490, 498, 506, 514, 522}
        Dim SizeList As UInteger() = {13, 8, 30, 30, 30, 30, 4, 1, 30, 10, 1, 4, 20, 8, 8, 15, 15, 13, 10, 50, 50, 8, 30, 8, 30, 30, 8, 8, 8, 8, 8}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_8_MOD, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))
    End Sub

    ''' <summary>
    ''' Twenty packed fields from 4. Each NEP_DTn flag is 1 byte followed by its description of
    ''' varying length (11, 25, 27, 29, 8, 11 bytes), and NEP_BDStatus at 192 ends the block at byte
    ''' 192.
    ''' </summary>
    Private Sub Append_NEP_Block1_v0001()
        Dim DataFieldIDList As DataField_NEP_Block1_v0001() = {
                DataField_NEP_Block1_v0001.NEP_DisabilityStatus,
                DataField_NEP_Block1_v0001.NEP_RegdateNEP,
                DataField_NEP_Block1_v0001.NEP_RegdateNHSO,
                DataField_NEP_Block1_v0001.NEP_RegdateSSI,
                DataField_NEP_Block1_v0001.NEP_Transdate,
                DataField_NEP_Block1_v0001.NEP_DT1,
                DataField_NEP_Block1_v0001.NEP_DT1Desc,
                DataField_NEP_Block1_v0001.NEP_DT2,
                DataField_NEP_Block1_v0001.NEP_DT2Desc,
                DataField_NEP_Block1_v0001.NEP_DT3,
                DataField_NEP_Block1_v0001.NEP_DT3Desc,
                DataField_NEP_Block1_v0001.NEP_DT4,
                DataField_NEP_Block1_v0001.NEP_DT4Desc,
                DataField_NEP_Block1_v0001.NEP_DT5,
                DataField_NEP_Block1_v0001.NEP_DT5Desc,
                DataField_NEP_Block1_v0001.NEP_DT6,
                DataField_NEP_Block1_v0001.NEP_DT6Desc,
                DataField_NEP_Block1_v0001.NEP_GuardianPID,
                DataField_NEP_Block1_v0001.NEP_GuardianRelation,
            DataField_NEP_Block1_v0001.NEP_BDStatus
            }

        ' Example: NEP_DT3 at 75 takes 1 byte, so NEP_DT3Desc starts at 76 and its 27 bytes put
        ' NEP_DT4 at 103.
        Dim OffsetList As UInteger() = {4, 5, 13, 21, 29, 37, 38, 49, 50, 75, 76, 103, 104, 133, 134, 142, 143, 154, 167, 192}
        Dim SizeList As UInteger() = {1, 8, 8, 8, 8, 1, 11, 1, 25, 1, 27, 1, 29, 1, 8, 1, 11, 13, 25, 1}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_9_NEP, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' Version 2 keeps version 1's twenty offsets and sizes unchanged and appends NEP_DT7 at 193 (1
    ''' byte) and NEP_DT7Desc at 194 (8 bytes), ending at byte 201.
    ''' </summary>
    Private Sub Append_NEP_Block1_v0002()
        Dim DataFieldIDList As DataField_NEP_Block1_v0002() = {
                DataField_NEP_Block1_v0002.NEP_DisabilityStatus,
                DataField_NEP_Block1_v0002.NEP_RegdateNEP,
                DataField_NEP_Block1_v0002.NEP_RegdateNHSO,
                DataField_NEP_Block1_v0002.NEP_RegdateSSI,
                DataField_NEP_Block1_v0002.NEP_Transdate,
                DataField_NEP_Block1_v0002.NEP_DT1,
                DataField_NEP_Block1_v0002.NEP_DT1Desc,
                DataField_NEP_Block1_v0002.NEP_DT2,
                DataField_NEP_Block1_v0002.NEP_DT2Desc,
                DataField_NEP_Block1_v0002.NEP_DT3,
                DataField_NEP_Block1_v0002.NEP_DT3Desc,
                DataField_NEP_Block1_v0002.NEP_DT4,
                DataField_NEP_Block1_v0002.NEP_DT4Desc,
                DataField_NEP_Block1_v0002.NEP_DT5,
                DataField_NEP_Block1_v0002.NEP_DT5Desc,
                DataField_NEP_Block1_v0002.NEP_DT6,
                DataField_NEP_Block1_v0002.NEP_DT6Desc,
                DataField_NEP_Block1_v0002.NEP_GuardianPID,
                DataField_NEP_Block1_v0002.NEP_GuardianRelation,
            DataField_NEP_Block1_v0002.NEP_BDStatus,
            DataField_NEP_Block1_v0002.NEP_DT7,
            DataField_NEP_Block1_v0002.NEP_DT7Desc
            }

        ' The first twenty entries must stay equal to version 1's, since both versions describe
        ' the same block.
        Dim OffsetList As UInteger() = {4, 5, 13, 21, 29, 37, 38, 49, 50, 75, 76, 103, 104, 133, 134, 142, 143, 154, 167, 192, 193, 194}
        Dim SizeList As UInteger() = {1, 8, 8, 8, 8, 1, 11, 1, 25, 1, 27, 1, 29, 1, 8, 1, 11, 13, 25, 1, 1, 8}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_9_NEP, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' 41 fields: ten groups of Degree, Faculty, Major and GradDate, then MOE_Update. A group is 17
    ''' + 8 + 80 + 8 = 113 bytes, so group n starts at 4 + 113 × (n − 1): group 10 at 1021, and
    ''' MOE_Update at 1134.
    ''' </summary>
    Private Sub Append_MOE_Block1_v0001()
        Dim DataFieldIDList As DataField_MOE_Block1_v0001() = {
                DataField_MOE_Block1_v0001.MOE_Degree1,
                DataField_MOE_Block1_v0001.MOE_Faculty1,
                DataField_MOE_Block1_v0001.MOE_Major1,
                DataField_MOE_Block1_v0001.MOE_GradDate1,
                DataField_MOE_Block1_v0001.MOE_Degree2,
                DataField_MOE_Block1_v0001.MOE_Faculty2,
                DataField_MOE_Block1_v0001.MOE_Major2,
                DataField_MOE_Block1_v0001.MOE_GradDate2,
                DataField_MOE_Block1_v0001.MOE_Degree3,
                DataField_MOE_Block1_v0001.MOE_Faculty3,
                DataField_MOE_Block1_v0001.MOE_Major3,
                DataField_MOE_Block1_v0001.MOE_GradDate3,
                DataField_MOE_Block1_v0001.MOE_Degree4,
                DataField_MOE_Block1_v0001.MOE_Faculty4,
                DataField_MOE_Block1_v0001.MOE_Major4,
                DataField_MOE_Block1_v0001.MOE_GradDate4,
                DataField_MOE_Block1_v0001.MOE_Degree5,
                DataField_MOE_Block1_v0001.MOE_Faculty5,
                DataField_MOE_Block1_v0001.MOE_Major5,
                DataField_MOE_Block1_v0001.MOE_GradDate5,
                DataField_MOE_Block1_v0001.MOE_Degree6,
                DataField_MOE_Block1_v0001.MOE_Faculty6,
                DataField_MOE_Block1_v0001.MOE_Major6,
                DataField_MOE_Block1_v0001.MOE_GradDate6,
                DataField_MOE_Block1_v0001.MOE_Degree7,
                DataField_MOE_Block1_v0001.MOE_Faculty7,
                DataField_MOE_Block1_v0001.MOE_Major7,
                DataField_MOE_Block1_v0001.MOE_GradDate7,
                DataField_MOE_Block1_v0001.MOE_Degree8,
                DataField_MOE_Block1_v0001.MOE_Faculty8,
                DataField_MOE_Block1_v0001.MOE_Major8,
                DataField_MOE_Block1_v0001.MOE_GradDate8,
                DataField_MOE_Block1_v0001.MOE_Degree9,
                DataField_MOE_Block1_v0001.MOE_Faculty9,
                DataField_MOE_Block1_v0001.MOE_Major9,
                DataField_MOE_Block1_v0001.MOE_GradDate9,
                DataField_MOE_Block1_v0001.MOE_Degree10,
                DataField_MOE_Block1_v0001.MOE_Faculty10,
                DataField_MOE_Block1_v0001.MOE_Major10,
                DataField_MOE_Block1_v0001.MOE_GradDate10,
                DataField_MOE_Block1_v0001.MOE_Update
            }

        ' Example: Degree2 at 117 = 4 + 113; GradDate10 at 1021 + 105 = 1126 with 8 bytes puts
        ' MOE_Update at 1134.
        Dim OffsetList As UInteger() = {
            4, 21, 29, 109, 117, 134, 142, 222, 230, 247, 255, 335, 343, 360, 368, 448, 456, 473, 481, 561, 569, 586, 594, 674, 682, 699, 707, 787, 795, 812, 820, 900, 908, 925, 933,
            1013, 1021, 1038, 1046, 1126, 1134
            }

        ' The 4-size pattern repeats ten times, then the final 8 is MOE_Update; 41 entries to
        ' match the 41 fields.
        Dim SizeList As UInteger() = {
            17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 8
            }
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_10_MOE, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))
    End Sub

    ''' <summary>
    ''' 49 fields: eight groups of Degree, Faculty, Major, GPA, Graduate and GradDate, then
    ''' MOE_Update. A group is 17 + 8 + 50 + 4 + 50 + 8 = 137 bytes, so group n starts at 4 + 137 ×
    ''' (n − 1): group 8 at 963, and MOE_Update at 1100, ending at byte 1107.
    ''' </summary>
    Private Sub Append_MOE_Block1_v0002()
        Dim DataFieldIDList As DataField_MOE_Block1_v0002() = {
                DataField_MOE_Block1_v0002.MOE_Degree1,
                DataField_MOE_Block1_v0002.MOE_Faculty1,
                DataField_MOE_Block1_v0002.MOE_Major1,
                DataField_MOE_Block1_v0002.MOE_GPA1,
                DataField_MOE_Block1_v0002.MOE_Graduate1,
                DataField_MOE_Block1_v0002.MOE_GradDate1,
                DataField_MOE_Block1_v0002.MOE_Degree2,
                DataField_MOE_Block1_v0002.MOE_Faculty2,
                DataField_MOE_Block1_v0002.MOE_Major2,
                DataField_MOE_Block1_v0002.MOE_GPA2,
                DataField_MOE_Block1_v0002.MOE_Graduate2,
                DataField_MOE_Block1_v0002.MOE_GradDate2,
                DataField_MOE_Block1_v0002.MOE_Degree3,
                DataField_MOE_Block1_v0002.MOE_Faculty3,
                DataField_MOE_Block1_v0002.MOE_Major3,
                DataField_MOE_Block1_v0002.MOE_GPA3,
                DataField_MOE_Block1_v0002.MOE_Graduate3,
                DataField_MOE_Block1_v0002.MOE_GradDate3,
                DataField_MOE_Block1_v0002.MOE_Degree4,
                DataField_MOE_Block1_v0002.MOE_Faculty4,
                DataField_MOE_Block1_v0002.MOE_Major4,
                DataField_MOE_Block1_v0002.MOE_GPA4,
                DataField_MOE_Block1_v0002.MOE_Graduate4,
                DataField_MOE_Block1_v0002.MOE_GradDate4,
                DataField_MOE_Block1_v0002.MOE_Degree5,
                DataField_MOE_Block1_v0002.MOE_Faculty5,
                DataField_MOE_Block1_v0002.MOE_Major5,
                DataField_MOE_Block1_v0002.MOE_GPA5,
                DataField_MOE_Block1_v0002.MOE_Graduate5,
                DataField_MOE_Block1_v0002.MOE_GradDate5,
                DataField_MOE_Block1_v0002.MOE_Degree6,
                DataField_MOE_Block1_v0002.MOE_Faculty6,
                DataField_MOE_Block1_v0002.MOE_Major6,
                DataField_MOE_Block1_v0002.MOE_GPA6,
                DataField_MOE_Block1_v0002.MOE_Graduate6,
                DataField_MOE_Block1_v0002.MOE_GradDate6,
                DataField_MOE_Block1_v0002.MOE_Degree7,
                DataField_MOE_Block1_v0002.MOE_Faculty7,
                DataField_MOE_Block1_v0002.MOE_Major7,
                DataField_MOE_Block1_v0002.MOE_GPA7,
                DataField_MOE_Block1_v0002.MOE_Graduate7,
                DataField_MOE_Block1_v0002.MOE_GradDate7,
                DataField_MOE_Block1_v0002.MOE_Degree8,
                DataField_MOE_Block1_v0002.MOE_Faculty8,
                DataField_MOE_Block1_v0002.MOE_Major8,
                DataField_MOE_Block1_v0002.MOE_GPA8,
                DataField_MOE_Block1_v0002.MOE_Graduate8,
                DataField_MOE_Block1_v0002.MOE_GradDate8,
                DataField_MOE_Block1_v0002.MOE_Update
            }

        ' Example: Degree2 at 141 = 4 + 137; within a group Major starts 25 bytes and GPA 75 bytes
        ' after Degree, as with 29 and 79 for group 1.
        Dim OffsetList As UInteger() = {
             4, 21, 29, 79, 83, 133, 141, 158, 166, 216, 220, 270, 278, 295, 303, 353, 357, 407, 415, 432, 440, 490, 494, 544, 552, 569, 577, 627, 631, 681, 689, 706, 714,
            764, 768, 818, 826, 843, 851, 901, 905, 955, 963, 980, 988, 1038, 1042, 1092, 1100
        }

        ' The six-size pattern repeats eight times, then the final 8 is MOE_Update; 49 entries to
        ' match the 49 fields.
        Dim SizeList As UInteger() = {
            17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 8
        }
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_10_MOE, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

    ''' <summary>
    ''' Three packed fields from 4: HID_Public with 11 bytes, Address_Public at 15 with 160 bytes,
    ''' and MOI5_Update at 175 with 8, ending at byte 182.
    ''' </summary>
    Private Sub Append_MOI5_Block1_v0001()
        Dim DataFieldIDList As DataField_MOI5_Block1_v0001() = {
                DataField_MOI5_Block1_v0001.HID_Public,
                DataField_MOI5_Block1_v0001.Address_Public,
                DataField_MOI5_Block1_v0001.MOI5_Update
            }

        ' The first two sizes, 11 and 160, and their offsets 4 and 15 are the same as HID and
        ' Address in MOI Block_2 version 3.
        Dim OffsetList As UInteger() = {4, 15, 175}
        Dim SizeList As UInteger() = {11, 160, 8}
        _DataDic.Append(New List(Of UInteger)(DataFieldIDList), AppletIDType.Applet_11_MOI5, BlockIDType.Block_1, New List(Of UInteger)(OffsetList), New List(Of UInteger)(SizeList))

    End Sub

End Class
