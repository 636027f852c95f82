''' <summary>
''' Describes one card type to the base card machinery: which applets it has, which blocks each
''' applet holds, which versions each block has, and the field layout of each block version. The
''' constructor checks the card type, then fills _Applets, _Blocks and _BlockVersions in that order.
''' Each stage works from the list the previous stage produced and from the _IncludePrivate flag.
''' SetDataLayout is called per applet, block and version, and appends the matching field table
''' (field IDs, offsets, lengths) to _DataDic, which the constructor creates empty. Every version
''' that GetBlockVersionListInBlock lists has a matching branch in SetDataLayout.
''' </summary>
Public Class CardKONA26CC
    Inherits BaseCard
    Private Const CARD_TYPE As TypeOfCardType = TypeOfCardType.Type_5_KONA26CC

    ''' <summary>
    ''' Builds the open-data view by passing False, so Applet_2_MOI2 to Applet_4_MOI4 and Block_2 of
    ''' Applet_1_MOI are left out of the lists built below.
    ''' </summary>
    Public Sub New(ByVal intCardType As Integer)
        Me.New(intCardType, False)
    End Sub

    ''' <summary>
    ''' blnIncludePrivate chooses between the full applet and block sets and the reduced open sets.
    ''' GetAppletList and GetBlockListInApplet both read the stored flag, so it has to be set before
    ''' any list is built.
    ''' </summary>
    Public Sub New(ByVal intCardType As Integer, ByVal blnIncludePrivate As Boolean)
        ' The base constructor receives the raw integer, and the check below relies on _TypeOfCard
        ' having been set from it there.
        MyBase.New(intCardType)
        ' Any other card type is refused with a general Exception before any list is built, so a
        ' constructed instance always describes Type_5_KONA26CC.
        If _TypeOfCard <> TypeOfCardType.Type_5_KONA26CC Then
            Throw New Exception("Card Type ไม่ถูกต้อง")
        End If
        ' Must come before GetAppletList; storing it later would build every list without the
        ' caller's choice.
        _IncludePrivate = blnIncludePrivate
        ' Fills _Applets, which the loop below walks, so this call has to run first.
        GetAppletList()
        ' For each applet, the block IDs come from GetBlockListInApplet, and the versions of each
        ' of those blocks come from GetBlockVersionListInBlock. For example, with the flag True,
        ' Applet_1_MOI maps to Block_1 with versions 3 and 4 and to Block_2 with version 3. In
        ' open mode it maps to Block_1 alone.
        For Each App In _Applets
            ' Dictionary.Add throws on a repeated key; each applet appears once in both arrays of
            ' GetAppletList, so each applet gets one entry.
            _Blocks.Add(App, GetBlockListInApplet(App))
            ' A new dictionary per applet, keyed by block. Blocks that GetBlockListInApplet left
            ' out never get an entry, so version lookups here stay within the blocks of the
            ' current mode.
            Dim dicBlockVersion As New Dictionary(Of BlockIDType, List(Of UShort))
            For Each BK In _Blocks(App)
                dicBlockVersion.Add(BK, GetBlockVersionListInBlock(App, BK))
            Next
            ' _BlockVersions ends up as applet → block → version list, with the same applets and
            ' blocks as _Blocks.
            _BlockVersions.Add(App, dicBlockVersion)
        Next
        ' Starts empty; the Append_ methods reached through SetDataLayout add the field tables to
        ' it after construction.
        _DataDic = New DataFieldDic
    End Sub

    ''' <summary>
    ''' Picks the Append_ method for one applet, block and version, and returns True once that
    ''' method has run. It returns False, leaving _DataDic untouched, when the combination has no
    ''' layout here. Example: (Applet_7_MOA, Block_1, 2) runs Append_MOA_Block1_v0002 and returns
    ''' True, while (Applet_5_WVOT, Block_1, 3) matches no version case and returns False. The
    ''' choice depends only on these three arguments; _IncludePrivate is not read here.
    ''' </summary>
    Public Overrides Function SetDataLayout(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType, ByVal BlockVersion As UShort) As Boolean
        ' Three nested Select Case levels choose the applet, then the block, then the version. The
        ' inner levels have no Case Else, so an unmatched block or version falls out to the Return
        ' False after the outer End Select.
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            ' Versions 3 and 4 of this block append identical offset and length
                            ' tables and differ only in the field ID enum used.
                            Case 3
                                Append_MOI_Block1_v0003()
                                Return True
                            Case 4
                                Append_MOI_Block1_v0004()
                                Return True
                        End Select
                    Case BlockIDType.Block_2
                        Select Case BlockVersion
                            Case 3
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
                            Case 1
                                Append_MOA_Block1_v0001()
                                Return True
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

            ' Covers applets with no branch here. Known applets with an unknown block or version
            ' instead reach the final Return False.
            Case Else
                Return False
        End Select

        ' Reached when the applet matched but its block or version did not, for example
        ' Applet_1_MOI with Block_2 and version 4.
        Return False
    End Function

    ''' <summary>
    ''' Fills _Applets with either all eleven applets or the eight open ones, depending on
    ''' _IncludePrivate.
    ''' </summary>
    Friend Overrides Sub GetAppletList()
        ' The open set leaves out Applet_2_MOI2, Applet_3_MOI3 and Applet_4_MOI4. The order here
        ' becomes the order of _Applets and of the constructor's loop.
        Dim AppletOpen() As AppletIDType = {AppletIDType.Applet_1_MOI, AppletIDType.Applet_5_WVOT, AppletIDType.Applet_6_NHSO, AppletIDType.Applet_7_MOA, AppletIDType.Applet_8_MOD, AppletIDType.Applet_9_NEP, AppletIDType.Applet_10_MOE, AppletIDType.Applet_11_MOI5}
        Dim AppletALL() As AppletIDType = {AppletIDType.Applet_1_MOI, AppletIDType.Applet_2_MOI2, AppletIDType.Applet_3_MOI3, AppletIDType.Applet_4_MOI4, AppletIDType.Applet_5_WVOT, _
                                           AppletIDType.Applet_6_NHSO, AppletIDType.Applet_7_MOA, AppletIDType.Applet_8_MOD, AppletIDType.Applet_9_NEP, AppletIDType.Applet_10_MOE, AppletIDType.Applet_11_MOI5}
        ' AddRange appends, so any entries _Applets already holds stay in front of these.
        _Applets.AddRange(If(_IncludePrivate, AppletALL, AppletOpen))
    End Sub

    ''' <summary>
    ''' Returns a new list of the blocks in one applet for the current mode. Applet_1_MOI has two
    ''' blocks when private data is included and one otherwise. MOI2 to MOI4 return an empty list in
    ''' open mode, and each other applet always returns Block_1. An applet with no Case here also
    ''' yields an empty list.
    ''' </summary>
    Friend Overrides Function GetBlockListInApplet(ByVal AppletID As AppletIDType) As List(Of BlockIDType)
        Dim resultList As New List(Of BlockIDType)

        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                ' Block_2 of this applet is the only block withheld in open mode while its applet
                ' stays listed.
                Dim BlocksOpen() As BlockIDType = {BlockIDType.Block_1}
                Dim BlocksALL() As BlockIDType = {BlockIDType.Block_1, BlockIDType.Block_2}
                resultList.AddRange(If(_IncludePrivate, BlocksALL, BlocksOpen))

            Case AppletIDType.Applet_2_MOI2
                ' In open mode this leaves the returned list empty for this applet, and the same
                ' holds for the two cases below.
                If _IncludePrivate Then resultList.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_3_MOI3
                If _IncludePrivate Then resultList.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_4_MOI4
                If _IncludePrivate Then resultList.Add(BlockIDType.Block_1)

            ' From here on each applet exposes Block_1 in both modes.
            Case AppletIDType.Applet_5_WVOT
                resultList.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_6_NHSO
                resultList.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_7_MOA
                resultList.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_8_MOD
                resultList.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_9_NEP
                resultList.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_10_MOE
                resultList.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_11_MOI5
                resultList.Add(BlockIDType.Block_1)
        End Select

        ' A fresh list is built on every call, so the caller can keep or change it freely.
        Return resultList
    End Function

    ''' <summary>
    ''' Returns the supported versions of one block as a new list. On each call it builds a table
    ''' covering every block of the applet, then looks up BlockID in that table.
    ''' </summary>
    Friend Overrides Function GetBlockVersionListInBlock(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType) As List(Of UShort)
        ' Local table rebuilt on every call; entries for blocks that were not asked about are
        ' discarded.
        Dim dicVer As New Dictionary(Of BlockIDType, UShort())
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                ' Block_2 is listed here whatever _IncludePrivate says. Mode filtering happens in
                ' GetBlockListInApplet, which decides which blocks the constructor asks about.
                Dim Block1_Versions() As UShort = {3, 4}
                Dim Block2_Versions() As UShort = {3}
                dicVer.Add(BlockIDType.Block_1, Block1_Versions)
                dicVer.Add(BlockIDType.Block_2, Block2_Versions)

            ' These three applets share one version list, {3}.
            Case AppletIDType.Applet_2_MOI2, AppletIDType.Applet_3_MOI3, AppletIDType.Applet_4_MOI4
                Dim Block1_Versions() As UShort = {3}
                dicVer.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_5_WVOT
                Dim Block1_Versions() As UShort = {2}
                dicVer.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_6_NHSO
                Dim Block1_Versions() As UShort = {2}
                dicVer.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_7_MOA
                Dim Block1_Versions() As UShort = {1, 2}
                dicVer.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_8_MOD
                Dim Block1_Versions() As UShort = {1}
                dicVer.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_9_NEP
                Dim Block1_Versions() As UShort = {1, 2}
                dicVer.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_10_MOE
                Dim Block1_Versions() As UShort = {1, 2}
                dicVer.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_11_MOI5
                Dim Block1_Versions() As UShort = {1}
                dicVer.Add(BlockIDType.Block_1, Block1_Versions)

        End Select
        ' The indexer throws KeyNotFoundException when BlockID has no entry. That happens for
        ' Block_2 of any applet other than Applet_1_MOI, and for any block of an applet with no
        ' Case above. The constructor asks only about blocks returned by GetBlockListInApplet, and
        ' each of those has an entry. ToList copies the array, so callers can change the result
        ' without touching this table.
        Return dicVer(BlockID).ToList
    End Function

#Region "Definition DataField header in smartcard"
    'Fields for each Applet-----------------------------------------------------
    Private Sub Append_MOI_Block1_v0003()
        ' Field IDs, offsets and lengths are parallel arrays matched by index, and here each holds
        ' 15 entries. Adding, removing or reordering a field means editing all three arrays at the
        ' same position.
        Dim FieldIDList() As DataField_MOI_Block1_v0003 = {DataField_MOI_Block1_v0003.PID, DataField_MOI_Block1_v0003.NameTH, DataField_MOI_Block1_v0003.NameEN, DataField_MOI_Block1_v0003.DOB, DataField_MOI_Block1_v0003.Sex _
                                                         , DataField_MOI_Block1_v0003.DocNo, DataField_MOI_Block1_v0003.IssuePlace, DataField_MOI_Block1_v0003.IssueCode, DataField_MOI_Block1_v0003.IssueDate, DataField_MOI_Block1_v0003.ExpireDate _
                                                         , DataField_MOI_Block1_v0003.CardType, DataField_MOI_Block1_v0003.ImageFace, DataField_MOI_Block1_v0003.AddressOnCard, DataField_MOI_Block1_v0003.DocNoFull, DataField_MOI_Block1_v0003.MOI_Block1_v0003_Sign}
        ' The fields are packed back to back from position 4: each offset equals the previous
        ' offset plus the previous length, e.g. 4 + 13 = 17 and 377 + 5120 = 5497. Positions 0 to
        ' 3 belong to no field, and the last field, MOI_Block1_v0003_Sign, ends at 5671 + 256 =
        ' 5927.
        Dim MOI_Block1_FieldOffset() As UInt32 = {4, 17, 117, 217, 225, 226, 246, 346, 359, 367, 375, 377, 5497, 5657, 5671}
        ' ImageFace, at index 11, has length 5120 and is by far the largest field. Changing any
        ' length shifts every later offset.
        Dim MOI_Block1_FieldLength() As UInt32 = {13, 100, 100, 8, 1, 20, 100, 13, 8, 8, 2, 5120, 160, 14, 256}

        ' The enum values go in as a UInt32 list, the same parameter type every layout here uses,
        ' and are stored under Applet_1_MOI and Block_1.
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_1_MOI, BlockIDType.Block_1, New List(Of UInt32)(MOI_Block1_FieldOffset), New List(Of UInt32)(MOI_Block1_FieldLength))
    End Sub
    Private Sub Append_MOI_Block1_v0004()
        ' Same field order as version 3, using the v0004 enum members.
        Dim FieldIDList() As DataField_MOI_Block1_v0004 = {DataField_MOI_Block1_v0004.PID, DataField_MOI_Block1_v0004.NameTH, DataField_MOI_Block1_v0004.NameEN, DataField_MOI_Block1_v0004.DOB, DataField_MOI_Block1_v0004.Sex _
                                                         , DataField_MOI_Block1_v0004.DocNo, DataField_MOI_Block1_v0004.IssuePlace, DataField_MOI_Block1_v0004.IssueCode, DataField_MOI_Block1_v0004.IssueDate, DataField_MOI_Block1_v0004.ExpireDate _
                                                         , DataField_MOI_Block1_v0004.CardType, DataField_MOI_Block1_v0004.ImageFace, DataField_MOI_Block1_v0004.AddressOnCard, DataField_MOI_Block1_v0004.DocNoFull, DataField_MOI_Block1_v0004.MOI_Block1_v0004_Sign}
        ' Value-for-value copies of the version 3 tables. A change to one version's layout does
        ' not carry over to the other.
        Dim MOI_Block1_FieldOffset() As UInt32 = {4, 17, 117, 217, 225, 226, 246, 346, 359, 367, 375, 377, 5497, 5657, 5671}
        Dim MOI_Block1_FieldLength() As UInt32 = {13, 100, 100, 8, 1, 20, 100, 13, 8, 8, 2, 5120, 160, 14, 256}

        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_1_MOI, BlockIDType.Block_1, New List(Of UInt32)(MOI_Block1_FieldOffset), New List(Of UInt32)(MOI_Block1_FieldLength))
    End Sub

    Private Sub Append_MOI_Block2_v0003()
        ' 14 fields; the signature field is followed by MOI_v0003_Update.
        Dim FieldIDList() As DataField_MOI_Block2_v0003 = {DataField_MOI_Block2_v0003.HID, DataField_MOI_Block2_v0003.Address, DataField_MOI_Block2_v0003.RDescHouse, DataField_MOI_Block2_v0003.NAT, DataField_MOI_Block2_v0003.Religion _
                                                           , DataField_MOI_Block2_v0003.FID, DataField_MOI_Block2_v0003.FaName, DataField_MOI_Block2_v0003.FNAT, DataField_MOI_Block2_v0003.MID, DataField_MOI_Block2_v0003.MaName _
                                                           , DataField_MOI_Block2_v0003.MNAT, DataField_MOI_Block2_v0003.MoveInDate, DataField_MOI_Block2_v0003.MOI_Block2_v0003_Sign, DataField_MOI_Block2_v0003.MOI_v0003_Update}
        ' Packed from 4: 4 + 11 = 15, 15 + 160 = 175, and so on up to 489 + 256 = 745 for the
        ' update field, which ends at 745 + 8 = 753.
        Dim MOI_Block2_FieldOffset() As UInt32 = {4, 15, 175, 215, 235, 255, 268, 348, 368, 381, 461, 481, 489, 745}
        Dim MOI_Block2_FieldLength() As UInt32 = {11, 160, 40, 20, 20, 13, 80, 20, 13, 80, 20, 8, 256, 8}

        ' Stored under Block_2 of Applet_1_MOI, which GetBlockListInApplet lists only when private
        ' data is included.
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_1_MOI, BlockIDType.Block_2, New List(Of UInt32)(MOI_Block2_FieldOffset), New List(Of UInt32)(MOI_Block2_FieldLength))
    End Sub

    Private Sub Append_MOI2_Block1_v0003()
        ' 11 fields, ending with the signature and MOI2_Update.
        Dim FieldIDList() As DataField_MOI2_Block1_v0003 = {DataField_MOI2_Block1_v0003.BornPlace, DataField_MOI2_Block1_v0003.BornDate, DataField_MOI2_Block1_v0003.BornMoveIn, DataField_MOI2_Block1_v0003.BornMoveInDate, DataField_MOI2_Block1_v0003.BornInfPID _
                                                            , DataField_MOI2_Block1_v0003.BornInfName, DataField_MOI2_Block1_v0003.BornInfRelation, DataField_MOI2_Block1_v0003.BornRCodeDesc, DataField_MOI2_Block1_v0003.BornOfficer, DataField_MOI2_Block1_v0003.MOI2_Block1_v0003_Sign, DataField_MOI2_Block1_v0003.MOI2_Update}
        ' Packed from 4: 4 + 150 = 154, 154 + 8 = 162, and so on up to 563 + 256 = 819 for
        ' MOI2_Update, which ends at 827.
        Dim MOI2_Block1_FieldOffset() As UInt32 = {4, 154, 162, 312, 320, 333, 413, 443, 483, 563, 819}
        Dim MOI2_Block1_FieldLength() As UInt32 = {150, 8, 150, 8, 13, 80, 30, 40, 80, 256, 8}
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_2_MOI2, BlockIDType.Block_1, New List(Of UInt32)(MOI2_Block1_FieldOffset), New List(Of UInt32)(MOI2_Block1_FieldLength))
    End Sub

    Private Sub Append_MOI3_Block1_v0003()
        ' 10 fields: four with ChangeFName names, four with ChangeLName names, then the signature
        ' and MOI3_Update.
        Dim FieldIDList() As DataField_MOI3_Block1_v0003 = {DataField_MOI3_Block1_v0003.ChangeFNameNo, DataField_MOI3_Block1_v0003.ChangeFNameRCodeDesc, DataField_MOI3_Block1_v0003.ChangeFNameDate, DataField_MOI3_Block1_v0003.ChangeFName _
                                                          , DataField_MOI3_Block1_v0003.ChangeLNameNo, DataField_MOI3_Block1_v0003.ChangeLNameRCodeDesc, DataField_MOI3_Block1_v0003.ChangeLNameDate, DataField_MOI3_Block1_v0003.ChangeLName, DataField_MOI3_Block1_v0003.MOI3_Block1_v0003_Sign, DataField_MOI3_Block1_v0003.MOI3_Update}
        ' Both sets of four have lengths 11, 40, 8 and 60, so the second set starts 119 positions
        ' after the first (4 + 119 = 123). The signature starts at 242 and the update at 498, and
        ' the block ends at 506.
        Dim MOI3_Block1_FieldOffset() As UInt32 = {4, 15, 55, 63, 123, 134, 174, 182, 242, 498}
        Dim MOI3_Block1_FieldLength() As UInt32 = {11, 40, 8, 60, 11, 40, 8, 60, 256, 8}
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_3_MOI3, BlockIDType.Block_1, New List(Of UInt32)(MOI3_Block1_FieldOffset), New List(Of UInt32)(MOI3_Block1_FieldLength))
    End Sub

    Private Sub Append_MOI4_Block1_v0003()
        ' 10 fields: CoPID and CoName, a Marry triple, a Divorce triple, then the signature and
        ' MOI4_Update.
        Dim FieldIDList() As DataField_MOI4_Block1_v0003 = {DataField_MOI4_Block1_v0003.CoPID, DataField_MOI4_Block1_v0003.CoName, DataField_MOI4_Block1_v0003.MarryDate, DataField_MOI4_Block1_v0003.MarryNo, DataField_MOI4_Block1_v0003.MarryRCodeDesc _
                                                          , DataField_MOI4_Block1_v0003.DivorceDate, DataField_MOI4_Block1_v0003.DivorceNo, DataField_MOI4_Block1_v0003.DivorceRCodeDesc, DataField_MOI4_Block1_v0003.MOI4_Block1_v0003_Sign, DataField_MOI4_Block1_v0003.MOI4_Update}
        ' Packed from 4: 4 + 13 = 17, 17 + 80 = 97. Each triple takes 8 + 15 + 50 = 73 positions
        ' (97 to 170 and 170 to 243). The signature runs from 243, and MOI4_Update runs from 499
        ' to 507.
        Dim MOI4_Block1_FieldOffset() As UInt32 = {4, 17, 97, 105, 120, 170, 178, 193, 243, 499}
        Dim MOI4_Block1_FieldLength() As UInt32 = {13, 80, 8, 15, 50, 8, 15, 50, 256, 8}
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_4_MOI4, BlockIDType.Block_1, New List(Of UInt32)(MOI4_Block1_FieldOffset), New List(Of UInt32)(MOI4_Block1_FieldLength))
    End Sub

    Private Sub Append_WVOT_Block1_v0002()
        ' 10 fields, with WVOT_Update fifth in the list rather than last.
        Dim FieldIDList() As DataField_WVOT_Block1_v0002 = {DataField_WVOT_Block1_v0002.WVOT_Level, DataField_WVOT_Block1_v0002.WVOT_No, DataField_WVOT_Block1_v0002.WVOT_JoinWar, DataField_WVOT_Block1_v0002.WVOT_Medal _
                                                   , DataField_WVOT_Block1_v0002.WVOT_Update, DataField_WVOT_Block1_v0002.WVOT_Army, DataField_WVOT_Block1_v0002.WVOT_Salary, DataField_WVOT_Block1_v0002.WVOT_Deform _
                                                   , DataField_WVOT_Block1_v0002.WVOT_PensionNormal, DataField_WVOT_Block1_v0002.WVOT_PensionSpecial}

        ' Unlike the other layouts, this one starts at 0. It is packed except after WVOT_Update:
        ' 13 + 8 = 21, while WVOT_Army starts at 25, so positions 21 to 24 belong to no field. The
        ' block ends at 30 + 1 = 31.
        Dim WVOT_Block1_FieldOffset() As UInt32 = {0, 2, 9, 11, 13, 25, 27, 28, 29, 30}
        Dim WVOT_Block1_FieldLength() As UInt32 = {2, 7, 2, 2, 8, 2, 1, 1, 1, 1}

        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_5_WVOT, BlockIDType.Block_1, New List(Of UInt32)(WVOT_Block1_FieldOffset), New List(Of UInt32)(WVOT_Block1_FieldLength))
    End Sub

    Private Sub Append_NHSO_Block1_v0002()
        ' 18 fields, in the same order as the offsets and lengths below.
        Dim FieldIDList() As DataField_NHSO_Block1_v0002 = {DataField_NHSO_Block1_v0002.NHSO_Privilege, DataField_NHSO_Block1_v0002.NHSO_SubPrivilege, DataField_NHSO_Block1_v0002.NHSO_Hospital1, DataField_NHSO_Block1_v0002.NHSO_Hospital2 _
                                                    , DataField_NHSO_Block1_v0002.NHSO_Pay, DataField_NHSO_Block1_v0002.NHSO_IssueDate, DataField_NHSO_Block1_v0002.NHSO_ExpireDate, DataField_NHSO_Block1_v0002.NHSO_Update, DataField_NHSO_Block1_v0002.NHSO_Change _
                                                    , DataField_NHSO_Block1_v0002.NHSO_CardID, DataField_NHSO_Block1_v0002.NHSO_CCCode, DataField_NHSO_Block1_v0002.NHSO_CCDesc _
                                                    , DataField_NHSO_Block1_v0002.NHSO_MainINSCLCode, DataField_NHSO_Block1_v0002.NHSO_SubINSCLCode, DataField_NHSO_Block1_v0002.NHSO_HMainCode, DataField_NHSO_Block1_v0002.NHSO_HSubCode _
                                                    , DataField_NHSO_Block1_v0002.NHSO_HMainOPCode, DataField_NHSO_Block1_v0002.NHSO_HMainOPDesc}

        ' Packed from 4 with no gaps: 4 + 60 = 64, 64 + 100 = 164, and so on to 421 + 80 = 501 at
        ' the end of NHSO_HMainOPDesc.
        Dim NHSO_Block1_FieldOffset() As UInt32 = {4, 64, 164, 244, 324, 325, 333, 341, 349, 350, 365, 369, 389, 392, 394, 403, 412, 421}
        Dim NHSO_Block1_FieldLength() As UInt32 = {60, 100, 80, 80, 1, 8, 8, 8, 1, 15, 4, 20, 3, 2, 9, 9, 9, 80}

        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_6_NHSO, BlockIDType.Block_1, New List(Of UInt32)(NHSO_Block1_FieldOffset), New List(Of UInt32)(NHSO_Block1_FieldLength))
    End Sub

    Private Sub Append_MOA_Block1_v0001()
        ' Six fields, the last being MOA_Update.
        Dim FieldIDList() As DataField_MOA_Block1_v0001 = {DataField_MOA_Block1_v0001.MOA_Status, DataField_MOA_Block1_v0001.MOA_Name, DataField_MOA_Block1_v0001.MOA_PID, DataField_MOA_Block1_v0001.MOA_ID _
                                                  , DataField_MOA_Block1_v0001.MOA_Place, DataField_MOA_Block1_v0001.MOA_Update}

        ' Packed from 4: 4 + 14 = 18, 18 + 100 = 118, and so on up to 143 + 60 = 203 for
        ' MOA_Update, which ends at 211.
        Dim MOA_Block1_FieldOffset() As UInt32 = {4, 18, 118, 131, 143, 203}
        Dim MOA_Block1_FieldLength() As UInt32 = {14, 100, 13, 12, 60, 8}

        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_7_MOA, BlockIDType.Block_1, New List(Of UInt32)(MOA_Block1_FieldOffset), New List(Of UInt32)(MOA_Block1_FieldLength))
    End Sub

    Private Sub Append_MOA_Block1_v0002()
        ' 84 fields: nine single fields, ten groups of six MOA_Activity1 fields (Code, Area, Unit,
        ' Date, Zone, Certificate) and five groups of three MOA_Activity2 fields (Code, Area,
        ' Unit). Compared with version 1, MOA_Name and MOA_PID are gone, MOA_Status shrinks from
        ' 14 to 1 and MOA_Place shrinks from 60 to 4.
        Dim FieldIDList() As DataField_MOA_Block1_v0002 = {DataField_MOA_Block1_v0002.MOA_Status, DataField_MOA_Block1_v0002.MOA_ID, DataField_MOA_Block1_v0002.MOA_Place, DataField_MOA_Block1_v0002.MOA_Update, DataField_MOA_Block1_v0002.MOA_Occu1, DataField_MOA_Block1_v0002.MOA_Occu2, DataField_MOA_Block1_v0002.MOA_AreaSize, DataField_MOA_Block1_v0002.MOA_AreaSizeRent, DataField_MOA_Block1_v0002.MOA_AreaSizeOther, DataField_MOA_Block1_v0002.MOA_Activity1_Code1, DataField_MOA_Block1_v0002.MOA_Activity1_Area1, DataField_MOA_Block1_v0002.MOA_Activity1_Unit1, DataField_MOA_Block1_v0002.MOA_Activity1_Date1, DataField_MOA_Block1_v0002.MOA_Activity1_Zone1, DataField_MOA_Block1_v0002.MOA_Activity1_Certificate1, DataField_MOA_Block1_v0002.MOA_Activity1_Code2, DataField_MOA_Block1_v0002.MOA_Activity1_Area2, DataField_MOA_Block1_v0002.MOA_Activity1_Unit2, DataField_MOA_Block1_v0002.MOA_Activity1_Date2, DataField_MOA_Block1_v0002.MOA_Activity1_Zone2, DataField_MOA_Block1_v0002.MOA_Activity1_Certificate2, DataField_MOA_Block1_v0002.MOA_Activity1_Code3, DataField_MOA_Block1_v0002.MOA_Activity1_Area3, DataField_MOA_Block1_v0002.MOA_Activity1_Unit3, DataField_MOA_Block1_v0002.MOA_Activity1_Date3, DataField_MOA_Block1_v0002.MOA_Activity1_Zone3, DataField_MOA_Block1_v0002.MOA_Activity1_Certificate3, DataField_MOA_Block1_v0002.MOA_Activity1_Code4, DataField_MOA_Block1_v0002.MOA_Activity1_Area4, DataField_MOA_Block1_v0002.MOA_Activity1_Unit4, DataField_MOA_Block1_v0002.MOA_Activity1_Date4, DataField_MOA_Block1_v0002.MOA_Activity1_Zone4, DataField_MOA_Block1_v0002.MOA_Activity1_Certificate4, DataField_MOA_Block1_v0002.MOA_Activity1_Code5, DataField_MOA_Block1_v0002.MOA_Activity1_Area5, DataField_MOA_Block1_v0002.MOA_Activity1_Unit5, DataField_MOA_Block1_v0002.MOA_Activity1_Date5, DataField_MOA_Block1_v0002.MOA_Activity1_Zone5, DataField_MOA_Block1_v0002.MOA_Activity1_Certificate5, DataField_MOA_Block1_v0002.MOA_Activity1_Code6, DataField_MOA_Block1_v0002.MOA_Activity1_Area6, DataField_MOA_Block1_v0002.MOA_Activity1_Unit6, DataField_MOA_Block1_v0002.MOA_Activity1_Date6, DataField_MOA_Block1_v0002.MOA_Activity1_Zone6, DataField_MOA_Block1_v0002.MOA_Activity1_Certificate6, DataField_MOA_Block1_v0002.MOA_Activity1_Code7, DataField_MOA_Block1_v0002.MOA_Activity1_Area7, DataField_MOA_Block1_v0002.MOA_Activity1_Unit7, DataField_MOA_Block1_v0002.MOA_Activity1_Date7, DataField_MOA_Block1_v0002.MOA_Activity1_Zone7, DataField_MOA_Block1_v0002.MOA_Activity1_Certificate7, DataField_MOA_Block1_v0002.MOA_Activity1_Code8, DataField_MOA_Block1_v0002.MOA_Activity1_Area8, DataField_MOA_Block1_v0002.MOA_Activity1_Unit8, DataField_MOA_Block1_v0002.MOA_Activity1_Date8, DataField_MOA_Block1_v0002.MOA_Activity1_Zone8, DataField_MOA_Block1_v0002.MOA_Activity1_Certificate8, DataField_MOA_Block1_v0002.MOA_Activity1_Code9, DataField_MOA_Block1_v0002.MOA_Activity1_Area9, DataField_MOA_Block1_v0002.MOA_Activity1_Unit9, DataField_MOA_Block1_v0002.MOA_Activity1_Date9, DataField_MOA_Block1_v0002.MOA_Activity1_Zone9, DataField_MOA_Block1_v0002.MOA_Activity1_Certificate9, DataField_MOA_Block1_v0002.MOA_Activity1_Code10, DataField_MOA_Block1_v0002.MOA_Activity1_Area10, DataField_MOA_Block1_v0002.MOA_Activity1_Unit10, DataField_MOA_Block1_v0002.MOA_Activity1_Date10, DataField_MOA_Block1_v0002.MOA_Activity1_Zone10, DataField_MOA_Block1_v0002.MOA_Activity1_Certificate10, DataField_MOA_Block1_v0002.MOA_Activity2_Code1, DataField_MOA_Block1_v0002.MOA_Activity2_Area1, DataField_MOA_Block1_v0002.MOA_Activity2_Unit1, DataField_MOA_Block1_v0002.MOA_Activity2_Code2, DataField_MOA_Block1_v0002.MOA_Activity2_Area2, DataField_MOA_Block1_v0002.MOA_Activity2_Unit2, DataField_MOA_Block1_v0002.MOA_Activity2_Code3, DataField_MOA_Block1_v0002.MOA_Activity2_Area3, DataField_MOA_Block1_v0002.MOA_Activity2_Unit3, DataField_MOA_Block1_v0002.MOA_Activity2_Code4, DataField_MOA_Block1_v0002.MOA_Activity2_Area4, DataField_MOA_Block1_v0002.MOA_Activity2_Unit4, DataField_MOA_Block1_v0002.MOA_Activity2_Code5, DataField_MOA_Block1_v0002.MOA_Activity2_Area5, DataField_MOA_Block1_v0002.MOA_Activity2_Unit5}

        ' The nine single fields run from 4 to 55. Each MOA_Activity1 group takes 8 + 8 + 2 + 8 +
        ' 1 + 13 = 40 positions, so group n starts at 55 + 40 × (n − 1), e.g. group 10 at 415.
        ' Each MOA_Activity2 group takes 8 + 8 + 2 = 18, starting at 455, 473, 491, 509 and 527.
        ' The block ends at 543 + 2 = 545.
        Dim MOA_Block1_FieldOffset() As UInt32 = {4, 5, 17, 21, 29, 30, 31, 39, 47, 55, 63, 71, 73, 81, 82, 95, 103, 111, 113, 121, 122, 135, 143, 151, 153, 161, 162, 175, 183, 191, 193, 201, 202, 215, 223, 231, 233, 241, 242, 255, 263, 271, 273, 281, 282, 295, 303, 311, 313, 321, 322, 335, 343, 351, 353, 361, 362, 375, 383, 391, 393, 401, 402, 415, 423, 431, 433, 441, 442, 455, 463, 471, 473, 481, 489, 491, 499, 507, 509, 517, 525, 527, 535, 543}
        ' The first line holds the nine single fields, the next two lines five MOA_Activity1
        ' groups each, and the last line the five MOA_Activity2 groups. Keep each group's lengths
        ' together when editing.
        Dim MOA_Block1_FieldLength() As UInt32 = {1, 12, 4, 8, 1, 1, 8, 8, 8 _
                                                , 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13 _
                                                , 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13 _
                                                , 8, 8, 2, 8, 8, 2, 8, 8, 2, 8, 8, 2, 8, 8, 2}

        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_7_MOA, BlockIDType.Block_1, New List(Of UInt32)(MOA_Block1_FieldOffset), New List(Of UInt32)(MOA_Block1_FieldLength))
    End Sub

    Private Sub Append_MOD_Block1_v0001()
        ' 31 fields, from MOD_PID through MOD_Update.
        Dim FieldIDList() As DataField_MOD_Block1_v0001 = {DataField_MOD_Block1_v0001.MOD_PID, DataField_MOD_Block1_v0001.MOD_RegisDate, DataField_MOD_Block1_v0001.MOD_AddrHNo, DataField_MOD_Block1_v0001.MOD_AddrTT, DataField_MOD_Block1_v0001.MOD_AddrAA _
                                                           , DataField_MOD_Block1_v0001.MOD_AddrCC, DataField_MOD_Block1_v0001.MOD_SelectYear, DataField_MOD_Block1_v0001.MOD_SelectType, DataField_MOD_Block1_v0001.MOD_SelectResult _
                                                           , DataField_MOD_Block1_v0001.MOD_StdID, DataField_MOD_Block1_v0001.MOD_StdLv, DataField_MOD_Block1_v0001.MOD_StdYear, DataField_MOD_Block1_v0001.MOD_StdDocNo, DataField_MOD_Block1_v0001.MOD_StdDocNoDate _
                                                           , DataField_MOD_Block1_v0001.MOD_InGroupDate, DataField_MOD_Block1_v0001.MOD_Department, DataField_MOD_Block1_v0001.MOD_Rank, DataField_MOD_Block1_v0001.MOD_Logo, DataField_MOD_Block1_v0001.MOD_Group _
                                                           , DataField_MOD_Block1_v0001.MOD_Unit2_3, DataField_MOD_Block1_v0001.MOD_Unit5 _
                                                           , DataField_MOD_Block1_v0001.MOD_CallDate, DataField_MOD_Block1_v0001.MOD_CallResult, DataField_MOD_Block1_v0001.MOD_BodyChkDate, DataField_MOD_Block1_v0001.MOD_BodyChkResult _
                                                           , DataField_MOD_Block1_v0001.MOD_ReserveType, DataField_MOD_Block1_v0001.MOD_Reserve1Date, DataField_MOD_Block1_v0001.MOD_Reserve2Date, DataField_MOD_Block1_v0001.MOD_Reserve3Date _
                                                           , DataField_MOD_Block1_v0001.MOD_RetireDate, DataField_MOD_Block1_v0001.MOD_Update}

        ' Packed from 4 with no gaps, e.g. 4 + 13 = 17, 145 + 4 = 149 and 284 + 50 = 334.
        ' MOD_Update starts at 522 and ends at 530.
        Dim MOD_Block1_FieldOffset() As UInt32 = {4, 17, 25, 55, 85, 115, 145, 149, 150, 180, 190, 191, 195, 215, 223, 231, 246, 261, 274, 284, 334, 384, 392, 422 _
                                                , 430, 460, 490, 498, 506, 514, 522}
        ' This array breaks after 26 entries and the offset array after 24. Values on the same
        ' visual line of the two arrays therefore do not belong to the same fields.
        Dim MOD_Block1_FieldLength() As UInt32 = {13, 8, 30, 30, 30, 30, 4, 1, 30, 10, 1, 4, 20, 8, 8, 15, 15, 13, 10, 50, 50, 8, 30, 8, 30, 30 _
                                                , 8, 8, 8, 8, 8}
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_8_MOD, BlockIDType.Block_1, New List(Of UInt32)(MOD_Block1_FieldOffset), New List(Of UInt32)(MOD_Block1_FieldLength))
    End Sub

    Private Sub Append_NEP_Block1_v0001()
        ' 20 fields. NEP_DT1 to NEP_DT6 each pair a field of length 1 with its Desc field.
        Dim FieldIDList() As DataField_NEP_Block1_v0001 = {DataField_NEP_Block1_v0001.NEP_DisabilityStatus, DataField_NEP_Block1_v0001.NEP_RegdateNEP, DataField_NEP_Block1_v0001.NEP_RegdateNHSO, DataField_NEP_Block1_v0001.NEP_RegdateSSI, DataField_NEP_Block1_v0001.NEP_Transdate, DataField_NEP_Block1_v0001.NEP_DT1, DataField_NEP_Block1_v0001.NEP_DT1Desc _
                                                         , DataField_NEP_Block1_v0001.NEP_DT2, DataField_NEP_Block1_v0001.NEP_DT2Desc, DataField_NEP_Block1_v0001.NEP_DT3, DataField_NEP_Block1_v0001.NEP_DT3Desc, DataField_NEP_Block1_v0001.NEP_DT4, DataField_NEP_Block1_v0001.NEP_DT4Desc, DataField_NEP_Block1_v0001.NEP_DT5, DataField_NEP_Block1_v0001.NEP_DT5Desc _
                                                         , DataField_NEP_Block1_v0001.NEP_DT6, DataField_NEP_Block1_v0001.NEP_DT6Desc, DataField_NEP_Block1_v0001.NEP_GuardianPID, DataField_NEP_Block1_v0001.NEP_GuardianRelation, DataField_NEP_Block1_v0001.NEP_BDStatus}
        ' Packed from 4. Each DT pair takes 1 plus its Desc length (11, 25, 27, 29, 8 and 11),
        ' e.g. NEP_DT2 at 49, NEP_DT2Desc at 50 and NEP_DT3 at 50 + 25 = 75. NEP_BDStatus ends at
        ' 192 + 1 = 193.
        Dim NEP_Block1_FieldOffset() As UInt32 = {4, 5, 13, 21, 29, 37, 38, 49, 50, 75, 76, 103, 104, 133, 134, 142, 143, 154, 167, 192}
        Dim NEP_Block1_FieldLength() As UInt32 = {1, 8, 8, 8, 8, 1, 11, 1, 25, 1, 27, 1, 29, 1, 8, 1, 11, 13, 25, 1}
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_9_NEP, BlockIDType.Block_1, New List(Of UInt32)(NEP_Block1_FieldOffset), New List(Of UInt32)(NEP_Block1_FieldLength))
    End Sub

    Private Sub Append_NEP_Block1_v0002()
        ' Version 1's 20 fields in the same order, followed by NEP_DT7 and NEP_DT7Desc.
        Dim FieldIDList() As DataField_NEP_Block1_v0002 = {DataField_NEP_Block1_v0002.NEP_DisabilityStatus, DataField_NEP_Block1_v0002.NEP_RegdateNEP, DataField_NEP_Block1_v0002.NEP_RegdateNHSO, DataField_NEP_Block1_v0002.NEP_RegdateSSI, DataField_NEP_Block1_v0002.NEP_Transdate, DataField_NEP_Block1_v0002.NEP_DT1, DataField_NEP_Block1_v0002.NEP_DT1Desc _
                                                         , DataField_NEP_Block1_v0002.NEP_DT2, DataField_NEP_Block1_v0002.NEP_DT2Desc, DataField_NEP_Block1_v0002.NEP_DT3, DataField_NEP_Block1_v0002.NEP_DT3Desc, DataField_NEP_Block1_v0002.NEP_DT4, DataField_NEP_Block1_v0002.NEP_DT4Desc, DataField_NEP_Block1_v0002.NEP_DT5, DataField_NEP_Block1_v0002.NEP_DT5Desc _
                                                         , DataField_NEP_Block1_v0002.NEP_DT6, DataField_NEP_Block1_v0002.NEP_DT6Desc, DataField_NEP_Block1_v0002.NEP_GuardianPID, DataField_NEP_Block1_v0002.NEP_GuardianRelation, DataField_NEP_Block1_v0002.NEP_BDStatus _
                                                         , DataField_NEP_Block1_v0002.NEP_DT7, DataField_NEP_Block1_v0002.NEP_DT7Desc}
        ' The first 20 offsets and lengths match version 1 exactly. The two new fields continue
        ' from 193: NEP_DT7 at 193 with length 1 and NEP_DT7Desc at 194 with length 8, ending at
        ' 202.
        Dim NEP_Block1_FieldOffset() As UInt32 = {4, 5, 13, 21, 29, 37, 38, 49, 50, 75, 76, 103, 104, 133, 134, 142, 143, 154, 167, 192, 193, 194}
        Dim NEP_Block1_FieldLength() As UInt32 = {1, 8, 8, 8, 8, 1, 11, 1, 25, 1, 27, 1, 29, 1, 8, 1, 11, 13, 25, 1, 1, 8}
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_9_NEP, BlockIDType.Block_1, New List(Of UInt32)(NEP_Block1_FieldOffset), New List(Of UInt32)(NEP_Block1_FieldLength))
    End Sub

    Private Sub Append_MOE_Block1_v0001()
        ' 41 fields: ten groups of MOE_Degree, MOE_Faculty, MOE_Major and MOE_GradDate, then
        ' MOE_Update.
        Dim FieldIDList() As DataField_MOE_Block1_v0001 = {DataField_MOE_Block1_v0001.MOE_Degree1, DataField_MOE_Block1_v0001.MOE_Faculty1, DataField_MOE_Block1_v0001.MOE_Major1, DataField_MOE_Block1_v0001.MOE_GradDate1 _
                                                         , DataField_MOE_Block1_v0001.MOE_Degree2, DataField_MOE_Block1_v0001.MOE_Faculty2, DataField_MOE_Block1_v0001.MOE_Major2, DataField_MOE_Block1_v0001.MOE_GradDate2 _
                                                         , DataField_MOE_Block1_v0001.MOE_Degree3, DataField_MOE_Block1_v0001.MOE_Faculty3, DataField_MOE_Block1_v0001.MOE_Major3, DataField_MOE_Block1_v0001.MOE_GradDate3 _
                                                         , DataField_MOE_Block1_v0001.MOE_Degree4, DataField_MOE_Block1_v0001.MOE_Faculty4, DataField_MOE_Block1_v0001.MOE_Major4, DataField_MOE_Block1_v0001.MOE_GradDate4 _
                                                         , DataField_MOE_Block1_v0001.MOE_Degree5, DataField_MOE_Block1_v0001.MOE_Faculty5, DataField_MOE_Block1_v0001.MOE_Major5, DataField_MOE_Block1_v0001.MOE_GradDate5 _
                                                         , DataField_MOE_Block1_v0001.MOE_Degree6, DataField_MOE_Block1_v0001.MOE_Faculty6, DataField_MOE_Block1_v0001.MOE_Major6, DataField_MOE_Block1_v0001.MOE_GradDate6 _
                                                         , DataField_MOE_Block1_v0001.MOE_Degree7, DataField_MOE_Block1_v0001.MOE_Faculty7, DataField_MOE_Block1_v0001.MOE_Major7, DataField_MOE_Block1_v0001.MOE_GradDate7 _
                                                         , DataField_MOE_Block1_v0001.MOE_Degree8, DataField_MOE_Block1_v0001.MOE_Faculty8, DataField_MOE_Block1_v0001.MOE_Major8, DataField_MOE_Block1_v0001.MOE_GradDate8 _
                                                         , DataField_MOE_Block1_v0001.MOE_Degree9, DataField_MOE_Block1_v0001.MOE_Faculty9, DataField_MOE_Block1_v0001.MOE_Major9, DataField_MOE_Block1_v0001.MOE_GradDate9 _
                                                         , DataField_MOE_Block1_v0001.MOE_Degree10, DataField_MOE_Block1_v0001.MOE_Faculty10, DataField_MOE_Block1_v0001.MOE_Major10, DataField_MOE_Block1_v0001.MOE_GradDate10 _
                                                         , DataField_MOE_Block1_v0001.MOE_Update}
        ' Each group takes 17 + 8 + 80 + 8 = 113 positions, so group n starts at 4 + 113 × (n −
        ' 1), e.g. group 10 at 1021. MOE_Update follows at 4 + 10 × 113 = 1134 and ends at 1142.
        Dim MOE_Block1_FieldOffset() As UInt32 = {4, 21, 29, 109, 117, 134, 142, 222, 230, 247, 255, 335, 343, 360, 368, 448, 456, 473, 481, 561, 569, 586 _
                                                  , 594, 674, 682, 699, 707, 787, 795, 812, 820, 900, 908, 925, 933, 1013, 1021, 1038, 1046, 1126, 1134}
        Dim MOE_Block1_FieldLength() As UInt32 = {17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8 _
                                                , 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8 _
                                                , 8}
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_10_MOE, BlockIDType.Block_1, New List(Of UInt32)(MOE_Block1_FieldOffset), New List(Of UInt32)(MOE_Block1_FieldLength))
    End Sub

    Private Sub Append_MOE_Block1_v0002()
        ' 49 fields. Each group adds MOE_GPA and MOE_Graduate to the version 1 group, there are
        ' eight groups instead of ten, and MOE_Update comes last.
        Dim FieldIDList() As DataField_MOE_Block1_v0002 = {DataField_MOE_Block1_v0002.MOE_Degree1, DataField_MOE_Block1_v0002.MOE_Faculty1, DataField_MOE_Block1_v0002.MOE_Major1 _
                                                         , DataField_MOE_Block1_v0002.MOE_GPA1, DataField_MOE_Block1_v0002.MOE_Graduate1, DataField_MOE_Block1_v0002.MOE_GradDate1 _
                                                         , DataField_MOE_Block1_v0002.MOE_Degree2, DataField_MOE_Block1_v0002.MOE_Faculty2, DataField_MOE_Block1_v0002.MOE_Major2 _
                                                         , DataField_MOE_Block1_v0002.MOE_GPA2, DataField_MOE_Block1_v0002.MOE_Graduate2, DataField_MOE_Block1_v0002.MOE_GradDate2 _
                                                         , DataField_MOE_Block1_v0002.MOE_Degree3, DataField_MOE_Block1_v0002.MOE_Faculty3, DataField_MOE_Block1_v0002.MOE_Major3 _
                                                         , DataField_MOE_Block1_v0002.MOE_GPA3, DataField_MOE_Block1_v0002.MOE_Graduate3, DataField_MOE_Block1_v0002.MOE_GradDate3 _
                                                         , DataField_MOE_Block1_v0002.MOE_Degree4, DataField_MOE_Block1_v0002.MOE_Faculty4, DataField_MOE_Block1_v0002.MOE_Major4 _
                                                         , DataField_MOE_Block1_v0002.MOE_GPA4, DataField_MOE_Block1_v0002.MOE_Graduate4, DataField_MOE_Block1_v0002.MOE_GradDate4 _
                                                         , DataField_MOE_Block1_v0002.MOE_Degree5, DataField_MOE_Block1_v0002.MOE_Faculty5, DataField_MOE_Block1_v0002.MOE_Major5 _
                                                         , DataField_MOE_Block1_v0002.MOE_GPA5, DataField_MOE_Block1_v0002.MOE_Graduate5, DataField_MOE_Block1_v0002.MOE_GradDate5 _
                                                         , DataField_MOE_Block1_v0002.MOE_Degree6, DataField_MOE_Block1_v0002.MOE_Faculty6, DataField_MOE_Block1_v0002.MOE_Major6 _
                                                         , DataField_MOE_Block1_v0002.MOE_GPA6, DataField_MOE_Block1_v0002.MOE_Graduate6, DataField_MOE_Block1_v0002.MOE_GradDate6 _
                                                         , DataField_MOE_Block1_v0002.MOE_Degree7, DataField_MOE_Block1_v0002.MOE_Faculty7, DataField_MOE_Block1_v0002.MOE_Major7 _
                                                         , DataField_MOE_Block1_v0002.MOE_GPA7, DataField_MOE_Block1_v0002.MOE_Graduate7, DataField_MOE_Block1_v0002.MOE_GradDate7 _
                                                         , DataField_MOE_Block1_v0002.MOE_Degree8, DataField_MOE_Block1_v0002.MOE_Faculty8, DataField_MOE_Block1_v0002.MOE_Major8 _
                                                         , DataField_MOE_Block1_v0002.MOE_GPA8, DataField_MOE_Block1_v0002.MOE_Graduate8, DataField_MOE_Block1_v0002.MOE_GradDate8 _
                                                         , DataField_MOE_Block1_v0002.MOE_Update}
        ' Each group takes 17 + 8 + 50 + 4 + 50 + 8 = 137 positions, with MOE_Major shrunk from 80
        ' to 50. Group n starts at 4 + 137 × (n − 1), e.g. group 8 at 963. MOE_Update sits at 4 +
        ' 8 × 137 = 1100 and ends at 1108.
        Dim MOE_Block1_FieldOffset() As UInt32 = {4, 21, 29, 79, 83, 133, 141, 158, 166, 216, 220, 270, 278, 295, 303, 353, 357, 407 _
                                                  , 415, 432, 440, 490, 494, 544, 552, 569, 577, 627, 631, 681, 689, 706, 714, 764 _
                                                  , 768, 818, 826, 843, 851, 901, 905, 955, 963, 980, 988, 1038, 1042, 1092, 1100}
        ' The pattern 17, 8, 50, 4, 50, 8 repeats eight times, with a final 8 for MOE_Update. Line
        ' breaks fall every 20 entries, not at group boundaries.
        Dim MOE_Block1_FieldLength() As UInt32 = {17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8 _
                                                , 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4 _
                                                , 50, 8, 17, 8, 50, 4, 50, 8, 8}
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_10_MOE, BlockIDType.Block_1, New List(Of UInt32)(MOE_Block1_FieldOffset), New List(Of UInt32)(MOE_Block1_FieldLength))
    End Sub

    Private Sub Append_MOI5_Block1_v0001()
        ' Three fields: HID_Public, Address_Public and MOI5_Update.
        Dim FieldIDList() As DataField_MOI5_Block1_v0001 = {DataField_MOI5_Block1_v0001.HID_Public, DataField_MOI5_Block1_v0001.Address_Public, DataField_MOI5_Block1_v0001.MOI5_Update}
        ' The first two fields use the same offsets and lengths (4 and 11, 15 and 160) as HID and
        ' Address in Applet_1_MOI Block_2. MOI5_Update follows at 175 and ends at 183.
        Dim MOI5_Block1_FieldOffset() As UInt32 = {4, 15, 175}
        Dim MOI5_Block1_FieldLength() As UInt32 = {11, 160, 8}
        ' Stored under Applet_11_MOI5, which is in both the open and the full applet sets, so this
        ' layout applies in either mode.
        _DataDic.Append(New List(Of UInt32)(FieldIDList), AppletIDType.Applet_11_MOI5, BlockIDType.Block_1, New List(Of UInt32)(MOI5_Block1_FieldOffset), New List(Of UInt32)(MOI5_Block1_FieldLength))
    End Sub

#End Region
End Class
