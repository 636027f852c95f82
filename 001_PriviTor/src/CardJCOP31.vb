''' <summary>
''' Layout tables for card type Type_3_JCOP31: which applets and blocks are exposed, which layout
''' versions each block has, and where each field sits within a block.
''' </summary>
Public Class CardJCOP31
    Inherits BaseCard

    ''' <summary>
    ''' This is the only card type this class accepts. Any other makes the constructor throw before
    ''' any applet or block list is built.
    ''' </summary>
    Private Const CARD_TYPE As TypeOfCardType = TypeOfCardType.Type_3_JCOP31
    ''' <summary>
    ''' Builds the public-only layout, which leaves out the applets MOI2, MOI3 and MOI4 and block 2
    ''' of MOI.
    ''' </summary>
    Public Sub New(ByVal intCardType As Integer)
        ' Chains to the two-argument constructor with False, so both constructors share one path
        ' for the card type check and for building the applet, block and version tables. A caller
        ' using this overload gets MOI with Block_1 only, plus the eight applets in the public
        ' array of GetAppletList.
        Me.New(intCardType, False)
    End Sub
    ''' <summary>
    ''' The applet and block lists are built here from blnIncludePrivate. True adds MOI2, MOI3, MOI4
    ''' and MOI block 2.
    ''' </summary>
    Public Sub New(ByVal intCardType As Integer, ByVal blnIncludePrivate As Boolean)
        ' VB requires the base constructor call to come first. The card type check below therefore
        ' runs only after MyBase.New has received intCardType. A wrong type throws from this
        ' constructor before _IncludePrivate is set or any list is filled.
        MyBase.New(intCardType)

        'Validation
        If _TypeOfCard <> CARD_TYPE Then Throw New Exception("Card Type ไม่ถูกต้อง")

        'Setup Public Layout
        _IncludePrivate = blnIncludePrivate
        ' _IncludePrivate must be assigned before this call, because GetAppletList and
        ' GetBlockListInApplet both read it to choose the public or the full lists.
        GetAppletList()
        ' Makes one pass for each applet that GetAppletList has just added, in that list's order.
        ' In public mode that is eight applets. With blnIncludePrivate True it is all eleven, MOI2
        ' to MOI4 included.
        For Each AppletID As AppletIDType In _Applets
            ' The block list is stored first because the inner loop reads it back through
            ' _Blocks.Item(AppletID). For example, in public mode MOI gets {Block_1}, and with
            ' private data included it gets {Block_1, Block_2}.
            _Blocks.Add(AppletID, GetBlockListInApplet(AppletID))

            'Setup block version
            Dim BlockVerDic As New Dictionary(Of BlockIDType, List(Of UInt16))
            ' The inner loop walks the block list just stored, so each listed block gets one
            ' version list. For MOI in full mode that means two calls to
            ' GetBlockVersionListInBlock, one for each block.
            For Each BlockID As BlockIDType In _Blocks.Item(AppletID)
                ' Every block that GetBlockListInApplet returns needs an entry in
                ' GetBlockVersionListInBlock. Without one, its dictionary lookup throws
                ' KeyNotFoundException and the constructor fails.
                BlockVerDic.Add(BlockID, GetBlockVersionListInBlock(AppletID, BlockID))
            Next
            ' _BlockVersions ends up keyed first by applet and then by block. For example, WVOT
            ' maps to {Block_1: [1, 2]}, and MOI in full mode maps to {Block_1: [3], Block_2:
            ' [3]}. A fresh BlockVerDic is created for each applet, so no two applets share an
            ' inner table.
            _BlockVersions.Add(AppletID, BlockVerDic)
        Next
        ' The constructor appends no field layout. Each one comes from a later SetDataLayout call
        ' for a chosen applet, block and version.
        _DataDic = New DataFieldDic

    End Sub

#Region "Layout"
    ''' <summary>
    ''' Appends the field layout for one applet, block and version and returns True. Any combination
    ''' not listed below appends nothing and returns False.
    ''' </summary>
    Public Overrides Function SetDataLayout(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType, ByVal BlockVersion As UInt16) As Boolean
        ' Dispatch runs from applet to block to version, and each matched leaf appends one layout
        ' and returns at once. For example, (Applet_5_WVOT, Block_1, 2) reaches
        ' Append_WVOT_Block1_v0002 and returns True. (Applet_5_WVOT, Block_1, 3) matches no
        ' version case, falls out of every Select and returns False. This method reads neither
        ' _IncludePrivate nor _Applets, so the MOI2, MOI3, MOI4 and MOI block 2 layouts are
        ' appended when asked for, even in public-only mode.
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            ' MOI block 1 and block 2 each have only layout version 3 in this
                            ' class.
                            Case 3
                                Append_MOI_Block1_v0003()
                                Return True
                        End Select
                    ' This is the only Block_2 case in the method. Every other applet checks for
                    ' Block_1 alone, so Block_2 of any other applet returns False.
                    Case BlockIDType.Block_2
                        Select Case BlockVersion
                            Case 3
                                Append_MOI_Block2_v0003()
                                Return True
                        End Select

                End Select
            ' MOI2, MOI3 and MOI4 each expose only Block_1 at version 3. Any other block id skips
            ' the If, and any other version skips the Select, so both return False.
            Case AppletIDType.Applet_2_MOI2
                If BlockID = BlockIDType.Block_1 Then
                    Select Case BlockVersion
                        Case 3
                            Append_MOI2_Block1_v0003()
                            Return True
                    End Select
                End If
            Case AppletIDType.Applet_3_MOI3
                If BlockID = BlockIDType.Block_1 Then
                    Select Case BlockVersion
                        Case 3
                            Append_MOI3_Block1_v0003()
                            Return True
                    End Select
                End If
            Case AppletIDType.Applet_4_MOI4
                If BlockID = BlockIDType.Block_1 Then
                    Select Case BlockVersion
                        Case 3
                            Append_MOI4_Block1_v0003()
                            Return True
                    End Select
                End If
            ' WVOT, NHSO, MOA, NEP and MOE accept versions 1 and 2, which matches the arrays in
            ' GetBlockVersionListInBlock. A new version must be added in both places. Otherwise
            ' the constructor records a version that this method rejects, or this method accepts a
            ' version that the constructor never lists.
            Case AppletIDType.Applet_5_WVOT
                If BlockID = BlockIDType.Block_1 Then
                    Select Case BlockVersion
                        Case 1
                            Append_WVOT_Block1_v0001()
                            Return True
                        Case 2
                            Append_WVOT_Block1_v0002()
                            Return True
                    End Select
                End If
            Case AppletIDType.Applet_6_NHSO
                If BlockID = BlockIDType.Block_1 Then
                    Select Case BlockVersion
                        Case 1
                            Append_NHSO_Block1_v0001()
                            Return True
                        Case 2
                            Append_NHSO_Block1_v0002()
                            Return True
                    End Select
                End If
            Case AppletIDType.Applet_7_MOA
                If BlockID = BlockIDType.Block_1 Then
                    Select Case BlockVersion
                        Case 1
                            Append_MOA_Block1_v0001()
                            Return True
                        Case 2
                            Append_MOA_Block1_v0002()
                            Return True
                    End Select
                End If
            ' MOD accepts version 1 alone. Version 2 falls through to the final Return False.
            Case AppletIDType.Applet_8_MOD
                If BlockID = BlockIDType.Block_1 Then
                    Select Case BlockVersion
                        Case 1
                            Append_MOD_Block1_v0001()
                            Return True
                    End Select
                End If
            Case AppletIDType.Applet_9_NEP
                If BlockID = BlockIDType.Block_1 Then
                    Select Case BlockVersion
                        Case 1
                            Append_NEP_Block1_v0001()
                            Return True
                        Case 2
                            Append_NEP_Block1_v0002()
                            Return True
                    End Select
                End If
            Case AppletIDType.Applet_10_MOE
                If BlockID = BlockIDType.Block_1 Then
                    Select Case BlockVersion
                        Case 1
                            Append_MOE_Block1_v0001()
                            Return True
                        Case 2
                            Append_MOE_Block1_v0002()
                            Return True
                    End Select
                End If
            ' MOI5, like MOD, has only a version 1 layout. It is listed in both the public and the
            ' full applet arrays.
            Case AppletIDType.Applet_11_MOI5
                If BlockID = BlockIDType.Block_1 Then
                    Select Case BlockVersion
                        Case 1
                            Append_MOI5_Block1_v0001()
                            Return True
                    End Select
                End If

            ' An applet outside the eleven listed ends here and, like an unknown block or version,
            ' returns False.
            Case Else
                'Shall never reach here
        End Select
        ' This line is reached only when no leaf matched. No Append method has run, so _DataDic is
        ' left as it was.
        Return False
    End Function
#End Region

#Region "Applet Block Info"
    ''' <summary>
    ''' Returns the versions as a new list built by ToList, so a caller can change it without
    ''' touching the array here. Each array lists its versions in ascending order. An applet outside
    ''' the eleven cases leaves the table empty, so the final lookup throws for it whatever block is
    ''' asked for.
    ''' </summary>
    Friend Overrides Function GetBlockVersionListInBlock(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType) As List(Of UShort)
        ' This table is rebuilt on every call and holds only the requested applet's blocks.
        Dim BlockVerDic As New Dictionary(Of BlockIDType, UInt16())
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                ' MOI is the only applet given two blocks here. Both blocks carry only version 3,
                ' the same version that SetDataLayout accepts for them.
                BlockVerDic.Add(BlockIDType.Block_1, New UInt16() {3})
                BlockVerDic.Add(BlockIDType.Block_2, New UInt16() {3})
            ' The three applets that appear only in the full layout share one case, because each
            ' has the same single block and the same single version.
            Case AppletIDType.Applet_2_MOI2, AppletIDType.Applet_3_MOI3, AppletIDType.Applet_4_MOI4
                BlockVerDic.Add(BlockIDType.Block_1, New UInt16() {3})
            Case AppletIDType.Applet_5_WVOT
                ' The order of versions in these arrays becomes the order of the lists that the
                ' constructor stores in _BlockVersions. For WVOT that order is [1, 2].
                BlockVerDic.Add(BlockIDType.Block_1, New UInt16() {1, 2})
            Case AppletIDType.Applet_6_NHSO
                BlockVerDic.Add(BlockIDType.Block_1, New UInt16() {1, 2})
            Case AppletIDType.Applet_7_MOA
                BlockVerDic.Add(BlockIDType.Block_1, New UInt16() {1, 2})
            Case AppletIDType.Applet_8_MOD
                ' MOD lists version 1 alone, matching SetDataLayout, which has no MOD version 2
                ' case.
                BlockVerDic.Add(BlockIDType.Block_1, New UInt16() {1})
            Case AppletIDType.Applet_9_NEP
                BlockVerDic.Add(BlockIDType.Block_1, New UInt16() {1, 2})
            Case AppletIDType.Applet_10_MOE
                BlockVerDic.Add(BlockIDType.Block_1, New UInt16() {1, 2})
            Case AppletIDType.Applet_11_MOI5
                BlockVerDic.Add(BlockIDType.Block_1, New UInt16() {1})
        End Select
        ' The indexer throws KeyNotFoundException for a block with no entry above, such as Block_2
        ' of any applet but Applet_1_MOI.
        Return BlockVerDic(BlockID).ToList
    End Function
    ''' <summary>
    ''' Fills _Applets from one of two fixed arrays, chosen by _IncludePrivate, so the constructor
    ''' must set that field before calling this. The order of the chosen array becomes the order in
    ''' which the constructor builds the block and version tables.
    ''' </summary>
    Friend Overrides Sub GetAppletList()
        ' All eleven applets appear here in numeric order, from 1 through 11.
        Dim AllApplet() As AppletIDType = {AppletIDType.Applet_1_MOI, AppletIDType.Applet_2_MOI2, AppletIDType.Applet_3_MOI3, _
                                           AppletIDType.Applet_4_MOI4, AppletIDType.Applet_5_WVOT, AppletIDType.Applet_6_NHSO, _
                                           AppletIDType.Applet_7_MOA, AppletIDType.Applet_8_MOD, AppletIDType.Applet_9_NEP, _
                                           AppletIDType.Applet_10_MOE, AppletIDType.Applet_11_MOI5}

        ' The same list as AllApplet without MOI2, MOI3 and MOI4.
        Dim PublicApplet() As AppletIDType = {AppletIDType.Applet_1_MOI, AppletIDType.Applet_5_WVOT, AppletIDType.Applet_6_NHSO, _
                                              AppletIDType.Applet_7_MOA, AppletIDType.Applet_8_MOD, AppletIDType.Applet_9_NEP, _
                                              AppletIDType.Applet_10_MOE, AppletIDType.Applet_11_MOI5}

        ' AddRange appends to _Applets rather than replacing it, so a second call would list every
        ' applet twice.
        _Applets.AddRange(If(_IncludePrivate, AllApplet, PublicApplet))

    End Sub
    ''' <summary>
    ''' Returns a new list on every call. An applet that matches no case gets an empty list rather
    ''' than an exception, unlike GetBlockVersionListInBlock. The constructor depends on every block
    ''' returned here also having an entry in GetBlockVersionListInBlock.
    ''' </summary>
    Friend Overrides Function GetBlockListInApplet(ByVal AppletID As AppletIDType) As List(Of BlockIDType)
        Dim lstBlock As New List(Of BlockIDType)
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                ' Block_1 comes first in both arrays, so the constructor looks up its versions
                ' before those of Block_2.
                Dim PublicBlock() As BlockIDType = {BlockIDType.Block_1}
                Dim allBlock() As BlockIDType = {BlockIDType.Block_1, BlockIDType.Block_2}
                ' Block_2 of MOI is listed only when private data is included.
                lstBlock.AddRange(If(_IncludePrivate, allBlock, PublicBlock))
            Case AppletIDType.Applet_2_MOI2, AppletIDType.Applet_3_MOI3, AppletIDType.Applet_4_MOI4
                ' These applets get no blocks in public-only mode, and GetAppletList leaves them
                ' out in that mode too.
                If _IncludePrivate Then lstBlock.Add(BlockIDType.Block_1)
            ' These seven applets get Block_1 in both modes, whatever _IncludePrivate holds.
            Case AppletIDType.Applet_5_WVOT, AppletIDType.Applet_6_NHSO, AppletIDType.Applet_7_MOA,
                 AppletIDType.Applet_8_MOD, AppletIDType.Applet_9_NEP, AppletIDType.Applet_10_MOE, AppletIDType.Applet_11_MOI5
                lstBlock.Add(BlockIDType.Block_1)
        End Select
        ' For example, GetBlockListInApplet(Applet_3_MOI3) returns {Block_1} in full mode and an
        ' empty list in public mode.
        Return lstBlock
    End Function
#End Region

#Region "Private Set Layout"
    ''' <summary>
    ''' FieldIDs, Offsets and Lengths are parallel arrays read by index. Entry i gives one field's id, its start
    ''' offset and its length, so all three must keep the same count and order. Starts run back to
    ''' back, each one the previous start plus its length: PID at 4 with length 13 puts NameTH at
    ''' 17.
    ''' </summary>
    Private Sub Append_MOI_Block1_v0003()
        ' There are fifteen ids, so Offsets and Lengths below must each hold fifteen entries in
        ' the same order. The sign field is the last entry, and no update field follows it, unlike
        ' MOI block 2 and MOI2 to MOI4.
        Dim FieldIDs() As DataField_MOI_Block1_v0003 = { _
            DataField_MOI_Block1_v0003.PID, _
            DataField_MOI_Block1_v0003.NameTH, _
            DataField_MOI_Block1_v0003.NameEN, _
            DataField_MOI_Block1_v0003.DOB, _
            DataField_MOI_Block1_v0003.Sex, _
            DataField_MOI_Block1_v0003.DocNo, _
            DataField_MOI_Block1_v0003.IssuePlace, _
            DataField_MOI_Block1_v0003.IssueCode, _
            DataField_MOI_Block1_v0003.IssueDate, _
            DataField_MOI_Block1_v0003.ExpireDate, _
            DataField_MOI_Block1_v0003.CardType, _
            DataField_MOI_Block1_v0003.ImageFace, _
            DataField_MOI_Block1_v0003.AddressOnCard, _
            DataField_MOI_Block1_v0003.DocNoFull, _
            DataField_MOI_Block1_v0003.MOI_Block1_v0003_Sign}

        ' No field here starts below offset 4. The block ends at 5671 + 256 = 5927, the end of the
        ' 256-byte sign field.
        Dim Offsets() As UInt32 = { _
            4, 17, 117, 217, 225, 226, 246, 346, 359, 367, 375, 377, 5497, 5657, 5671}

        ' ImageFace takes 5120 bytes, from 377 to 5497, so every field after it moves if that
        ' length changes.
        Dim Lengths() As UInt32 = { _
             13, 100, 100, 8, 1, 20, 100, 13, 8, 8, 2, 5120, 160, 14, 256}

        ' Every version of this block is appended under the same applet and block, and the version
        ' number itself is not passed.
        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_1_MOI, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends MOI block 2, which GetBlockListInApplet lists only in the full layout. SetDataLayout
    ''' still reaches this method for (Applet_1_MOI, Block_2, 3) in either mode. Its fourteen fields
    ''' run back to back from offset 4, as in block 1.
    ''' </summary>
    Private Sub Append_MOI_Block2_v0003()
        ' Here the sign field is second to last, and MOI_v0003_Update comes after it. In block 1
        ' the sign field is the final entry.
        Dim FieldIDs() As DataField_MOI_Block2_v0003 = { _
            DataField_MOI_Block2_v0003.HID, _
            DataField_MOI_Block2_v0003.Address, _
            DataField_MOI_Block2_v0003.RDescHouse, _
            DataField_MOI_Block2_v0003.NAT, _
            DataField_MOI_Block2_v0003.Religion, _
            DataField_MOI_Block2_v0003.FID, _
            DataField_MOI_Block2_v0003.FaName, _
            DataField_MOI_Block2_v0003.FNAT, _
            DataField_MOI_Block2_v0003.MID, _
            DataField_MOI_Block2_v0003.MaName, _
            DataField_MOI_Block2_v0003.MNAT, _
            DataField_MOI_Block2_v0003.MoveInDate, _
            DataField_MOI_Block2_v0003.MOI_Block2_v0003_Sign, _
            DataField_MOI_Block2_v0003.MOI_v0003_Update}

        ' The block ends at 745 + 8 = 753, after the 256-byte sign and the 8-byte update field.
        Dim Offsets() As UInt32 = { _
            4, 15, 175, 215, 235, 255, 268, 348, 368, 381, 461, 481, 489, 745}

        ' Each length is the gap to the next offset. HID takes 11 bytes, from 4 to 15, and Address
        ' takes 160 bytes, from 15 to 175. Changing one length means shifting every later offset
        ' by the same amount.
        Dim Lengths() As UInt32 = { _
            11, 160, 40, 20, 20, 13, 80, 20, 13, 80, 20, 8, 256, 8}

        ' This is the only layout in this class appended with Block_2 as its block id.
        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                       AppletIDType.Applet_1_MOI, _
                       BlockIDType.Block_2, _
                       New List(Of UInt32)(Offsets), _
                       New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends the MOI2 layout, eleven fields from offset 4. SetDataLayout calls this method for
    ''' (Applet_2_MOI2, Block_1, 3).
    ''' </summary>
    Private Sub Append_MOI2_Block1_v0003()
        ' BornPlace and BornMoveIn are the widest fields here, 150 bytes each. That is why
        ' BornDate starts at 4 + 150 = 154 and BornMoveInDate starts at 162 + 150 = 312.
        Dim FieldIDs() As DataField_MOI2_Block1_v0003 = { _
            DataField_MOI2_Block1_v0003.BornPlace, _
            DataField_MOI2_Block1_v0003.BornDate, _
            DataField_MOI2_Block1_v0003.BornMoveIn, _
            DataField_MOI2_Block1_v0003.BornMoveInDate, _
            DataField_MOI2_Block1_v0003.BornInfPID, _
            DataField_MOI2_Block1_v0003.BornInfName, _
            DataField_MOI2_Block1_v0003.BornInfRelation, _
            DataField_MOI2_Block1_v0003.BornRCodeDesc, _
            DataField_MOI2_Block1_v0003.BornOfficer, _
            DataField_MOI2_Block1_v0003.MOI2_Block1_v0003_Sign, _
            DataField_MOI2_Block1_v0003.MOI2_Update}

        ' MOI2_Update at 819 directly follows the 256-byte sign at 563, and the block ends at 827.
        Dim Offsets() As UInt32 = { _
            4, 154, 162, 312, 320, 333, 413, 443, 483, 563, 819}

        ' The lengths sum to 823, and 4 + 823 = 827. This agrees with the end given by the last
        ' offset plus its length, 819 + 8.
        Dim Lengths() As UInt32 = { _
            150, 8, 150, 8, 13, 80, 30, 40, 80, 256, 8}

        ' Filed under Applet_2_MOI2 and Block_1, the pair for which GetBlockVersionListInBlock
        ' gives version 3 alone.
        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_2_MOI2, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends the MOI3 layout: two runs of four fields with the same widths, then a sign field and
    ''' an update field, starting at offset 4.
    ''' </summary>
    Private Sub Append_MOI3_Block1_v0003()
        Dim FieldIDs() As DataField_MOI3_Block1_v0003 = { _
            DataField_MOI3_Block1_v0003.ChangeFNameNo, _
            DataField_MOI3_Block1_v0003.ChangeFNameRCodeDesc, _
            DataField_MOI3_Block1_v0003.ChangeFNameDate, _
            DataField_MOI3_Block1_v0003.ChangeFName, _
            DataField_MOI3_Block1_v0003.ChangeLNameNo, _
            DataField_MOI3_Block1_v0003.ChangeLNameRCodeDesc, _
            DataField_MOI3_Block1_v0003.ChangeLNameDate, _
            DataField_MOI3_Block1_v0003.ChangeLName, _
            DataField_MOI3_Block1_v0003.MOI3_Block1_v0003_Sign, _
            DataField_MOI3_Block1_v0003.MOI3_Update}

        ' The 256-byte sign spans 242 to 498, and the block ends at 498 + 8 = 506.
        Dim Offsets() As UInt32 = { _
            4, 15, 55, 63, 123, 134, 174, 182, 242, 498}

        ' The first four lengths (11, 40, 8, 60) repeat for the ChangeLName run. Its offsets are
        ' therefore the ChangeFName run's offsets plus 119, so 4 becomes 123 and 15 becomes 134.
        Dim Lengths() As UInt32 = { _
            11, 40, 8, 60, 11, 40, 8, 60, 256, 8}

        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_3_MOI3, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends the MOI4 layout, ten fields from offset 4 to 507, with the sign field second to last
    ''' as in MOI2 and MOI3.
    ''' </summary>
    Private Sub Append_MOI4_Block1_v0003()
        Dim FieldIDs() As DataField_MOI4_Block1_v0003 = { _
            DataField_MOI4_Block1_v0003.CoPID, _
            DataField_MOI4_Block1_v0003.CoName, _
            DataField_MOI4_Block1_v0003.MarryDate, _
            DataField_MOI4_Block1_v0003.MarryNo, _
            DataField_MOI4_Block1_v0003.MarryRCodeDesc, _
            DataField_MOI4_Block1_v0003.DivorceDate, _
            DataField_MOI4_Block1_v0003.DivorceNo, _
            DataField_MOI4_Block1_v0003.DivorceRCodeDesc, _
            DataField_MOI4_Block1_v0003.MOI4_Block1_v0003_Sign, _
            DataField_MOI4_Block1_v0003.MOI4_Update}

        ' The 256-byte sign spans 243 to 499, and the block ends at 499 + 8 = 507.
        Dim Offsets() As UInt32 = { _
            4, 17, 97, 105, 120, 170, 178, 193, 243, 499}

        ' The Marry and Divorce runs share the lengths 8, 15 and 50. Each Divorce offset is
        ' therefore its Marry counterpart plus 73, so 97 becomes 170 and 120 becomes 193.
        Dim Lengths() As UInt32 = { _
            13, 80, 8, 15, 50, 8, 15, 50, 256, 8}

        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_4_MOI4, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))

    End Sub
    ''' <summary>
    ''' Unlike the other layouts, this one starts at offset 0. Its five fields end at 13 + 8 = 21.
    ''' </summary>
    Private Sub Append_WVOT_Block1_v0001()
        Dim FieldIDs() As DataField_WVOT_Block1_v0001 = { _
            DataField_WVOT_Block1_v0001.WVOT_Level, _
            DataField_WVOT_Block1_v0001.WVOT_No, _
            DataField_WVOT_Block1_v0001.WVOT_JoinWar, _
            DataField_WVOT_Block1_v0001.WVOT_Medal, _
            DataField_WVOT_Block1_v0001.WVOT_Update}

        ' Each offset is the previous offset plus the previous length, starting from 0: 0 + 2 = 2,
        ' then 2 + 7 = 9, then 9 + 2 = 11.
        Dim Offsets() As UInt32 = { _
             0, 2, 9, 11, 13}

        Dim Lengths() As UInt32 = { _
            2, 7, 2, 2, 8}

        ' Version 1 and version 2 both file under Applet_5_WVOT and Block_1. Only the method that
        ' SetDataLayout picks decides which layout was appended.
        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_5_WVOT, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends WVOT version 2, which keeps version 1's five fields unchanged and adds five more
    ''' after them.
    ''' </summary>
    Private Sub Append_WVOT_Block1_v0002()
        Dim FieldIDs() As DataField_WVOT_Block1_v0002 = { _
            DataField_WVOT_Block1_v0002.WVOT_Level, _
            DataField_WVOT_Block1_v0002.WVOT_No, _
            DataField_WVOT_Block1_v0002.WVOT_JoinWar, _
            DataField_WVOT_Block1_v0002.WVOT_Medal, _
            DataField_WVOT_Block1_v0002.WVOT_Update, _
            DataField_WVOT_Block1_v0002.WVOT_Army, _
            DataField_WVOT_Block1_v0002.WVOT_Salary, _
            DataField_WVOT_Block1_v0002.WVOT_Deform, _
            DataField_WVOT_Block1_v0002.WVOT_PensionNormal, _
            DataField_WVOT_Block1_v0002.WVOT_PensionSpecial}

        ' The first five offsets and lengths match version 1. The new fields start at 25, so bytes
        ' 21 to 24 are mapped by neither version.
        Dim Offsets() As UInt32 = { _
            0, 2, 9, 11, 13, 25, 27, 28, 29, 30}

        ' The last five lengths, 2, 1, 1, 1 and 1, put WVOT_PensionSpecial at 30, so this layout
        ' ends at 31.
        Dim Lengths() As UInt32 = { _
            2, 7, 2, 2, 8, 2, 1, 1, 1, 1}

        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_5_WVOT, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends NHSO version 1: nine fields from offset 4 with no sign field.
    ''' </summary>
    Private Sub Append_NHSO_Block1_v0001()
        Dim FieldIDs() As DataField_NHSO_Block1_v0001 = { _
            DataField_NHSO_Block1_v0001.NHSO_Privilege, _
            DataField_NHSO_Block1_v0001.NHSO_SubPrivilege, _
            DataField_NHSO_Block1_v0001.NHSO_Hospital1, _
            DataField_NHSO_Block1_v0001.NHSO_Hospital2, _
            DataField_NHSO_Block1_v0001.NHSO_Pay, _
            DataField_NHSO_Block1_v0001.NHSO_IssueDate, _
            DataField_NHSO_Block1_v0001.NHSO_ExpireDate, _
            DataField_NHSO_Block1_v0001.NHSO_Update, _
            DataField_NHSO_Block1_v0001.NHSO_Change}

        ' NHSO_Change, the last field, is one byte at 349, so the block ends at 350.
        Dim Offsets() As UInt32 = { _
            4, 64, 164, 244, 324, 325, 333, 341, 349}

        ' The four fields before NHSO_Pay take 60 + 100 + 80 + 80 = 320 bytes from offset 4, which
        ' puts the one-byte NHSO_Pay at 324.
        Dim Lengths() As UInt32 = { _
            60, 100, 80, 80, 1, 8, 8, 8, 1}

        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_6_NHSO, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends NHSO version 2, eighteen fields under the same applet and block as version 1.
    ''' </summary>
    Private Sub Append_NHSO_Block1_v0002()
        Dim FieldIDs() As DataField_NHSO_Block1_v0002 = { _
            DataField_NHSO_Block1_v0002.NHSO_Privilege, _
            DataField_NHSO_Block1_v0002.NHSO_SubPrivilege, _
            DataField_NHSO_Block1_v0002.NHSO_Hospital1, _
            DataField_NHSO_Block1_v0002.NHSO_Hospital2, _
            DataField_NHSO_Block1_v0002.NHSO_Pay, _
            DataField_NHSO_Block1_v0002.NHSO_IssueDate, _
            DataField_NHSO_Block1_v0002.NHSO_ExpireDate, _
            DataField_NHSO_Block1_v0002.NHSO_Update, _
            DataField_NHSO_Block1_v0002.NHSO_Change, _
            DataField_NHSO_Block1_v0002.NHSO_CardID, _
            DataField_NHSO_Block1_v0002.NHSO_CCCode, _
            DataField_NHSO_Block1_v0002.NHSO_CCDesc, _
            DataField_NHSO_Block1_v0002.NHSO_MainINSCLCode, _
            DataField_NHSO_Block1_v0002.NHSO_SubINSCLCode, _
            DataField_NHSO_Block1_v0002.NHSO_HMainCode, _
            DataField_NHSO_Block1_v0002.NHSO_HSubCode, _
            DataField_NHSO_Block1_v0002.NHSO_HMainOPCode, _
            DataField_NHSO_Block1_v0002.NHSO_HMainOPDesc}

        ' The first nine entries match version 1 exactly. The nine new fields start at 350, where
        ' version 1 ends (349 + 1).
        Dim Offsets() As UInt32 = { _
            4, 64, 164, 244, 324, 325, 333, 341, 349, 350, 365, 369, 389, 392, 394, 403, 412, 421}

        ' The nine added lengths, 15, 4, 20, 3, 2, 9, 9, 9 and 80, carry the layout from 350 to
        ' 421 + 80 = 501.
        Dim Lengths() As UInt32 = { _
            60, 100, 80, 80, 1, 8, 8, 8, 1, 15, 4, 20, 3, 2, 9, 9, 9, 80}

        ' A caller that picks version 2 gets all eighteen fields, because the first nine are
        ' repeated in this method rather than taken from version 1.
        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_6_NHSO, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends MOA version 1: six fields from offset 4 with no sign field, ending with an 8-byte
    ''' MOA_Update.
    ''' </summary>
    Private Sub Append_MOA_Block1_v0001()
        Dim FieldIDs() As DataField_MOA_Block1_v0001 = { _
            DataField_MOA_Block1_v0001.MOA_Status, _
            DataField_MOA_Block1_v0001.MOA_Name, _
            DataField_MOA_Block1_v0001.MOA_PID, _
            DataField_MOA_Block1_v0001.MOA_ID, _
            DataField_MOA_Block1_v0001.MOA_Place, _
            DataField_MOA_Block1_v0001.MOA_Update}

        ' The block ends at 203 + 8 = 211.
        Dim Offsets() As UInt32 = { _
            4, 18, 118, 131, 143, 203}

        ' The lengths sum to 207, and 4 + 207 = 211, which matches the end of MOA_Update.
        Dim Lengths() As UInt32 = { _
            14, 100, 13, 12, 60, 8}

        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_7_MOA, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' This is not an extension of version 1. MOA_Name and MOA_PID are gone, MOA_ID moves from 131
    ''' to 5, and MOA_Place shrinks from 60 bytes to 4 bytes at offset 17.
    ''' </summary>
    Private Sub Append_MOA_Block1_v0002()
        ' Eighty-four ids: nine leading fields, then ten Activity1 groups of six, then five
        ' Activity2 groups of three (9 + 60 + 15).
        Dim FieldIDs() As DataField_MOA_Block1_v0002 = { _
           DataField_MOA_Block1_v0002.MOA_Status, _
           DataField_MOA_Block1_v0002.MOA_ID, _
           DataField_MOA_Block1_v0002.MOA_Place, _
           DataField_MOA_Block1_v0002.MOA_Update, _
           DataField_MOA_Block1_v0002.MOA_Occu1, _
           DataField_MOA_Block1_v0002.MOA_Occu2, _
           DataField_MOA_Block1_v0002.MOA_AreaSize, _
           DataField_MOA_Block1_v0002.MOA_AreaSizeRent, _
           DataField_MOA_Block1_v0002.MOA_AreaSizeOther, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Code1, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Area1, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Unit1, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Date1, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Zone1, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Certificate1, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Code2, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Area2, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Unit2, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Date2, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Zone2, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Certificate2, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Code3, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Area3, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Unit3, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Date3, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Zone3, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Certificate3, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Code4, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Area4, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Unit4, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Date4, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Zone4, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Certificate4, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Code5, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Area5, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Unit5, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Date5, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Zone5, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Certificate5, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Code6, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Area6, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Unit6, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Date6, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Zone6, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Certificate6, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Code7, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Area7, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Unit7, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Date7, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Zone7, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Certificate7, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Code8, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Area8, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Unit8, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Date8, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Zone8, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Certificate8, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Code9, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Area9, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Unit9, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Date9, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Zone9, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Certificate9, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Code10, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Area10, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Unit10, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Date10, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Zone10, _
           DataField_MOA_Block1_v0002.MOA_Activity1_Certificate10, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Code1, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Area1, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Unit1, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Code2, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Area2, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Unit2, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Code3, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Area3, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Unit3, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Code4, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Area4, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Unit4, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Code5, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Area5, _
           DataField_MOA_Block1_v0002.MOA_Activity2_Unit5}

        ' After the nine leading fields (4 to 55), Activity1 repeats ten 40-byte groups of Code,
        ' Area, Unit, Date, Zone and Certificate. Group k starts at 55 + 40 × (k − 1), so group 10
        ' is at 415. Activity2 then repeats five 18-byte groups of Code, Area and Unit from 455,
        ' and the block ends at 543 + 2 = 545.
        Dim Offsets() As UInt32 = { _
            4, 5, 17, 21, 29, 30, 31, 39, 47, 55, 63, 71, 73, 81, 82, 95, 103, 111, 113, 121, 122, 135, 143, 151, _
            153, 161, 162, 175, 183, 191, 193, 201, 202, 215, 223, 231, 233, 241, 242, 255, 263, 271, 273, 281, 282, 295, _
            303, 311, 313, 321, 322, 335, 343, 351, 353, 361, 362, 375, 383, 391, 393, 401, 402, 415, 423, 431, 433, 441, _
            442, 455, 463, 471, 473, 481, 489, 491, 499, 507, 509, 517, 525, 527, 535, 543}
        ' The first row holds the nine leading lengths. Each later run of 8, 8, 2, 8, 1, 13 is one
        ' Activity1 group, and each run of 8, 8, 2 is one Activity2 group.
        Dim Lengths() As UInt32 = { _
            1, 12, 4, 8, 1, 1, 8, 8, 8, _
            8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, _
            8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, _
            8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, _
            8, 8, 2, 8, 1, 13, _
            8, 8, 2, 8, 8, 2, 8, 8, 2, 8, 8, 2, 8, 8, 2}

        ' Filed under the same Applet_7_MOA and Block_1 as version 1, although the two layouts
        ' share almost no positions. MOA_Status keeps offset 4 but shrinks from 14 bytes to 1, and
        ' MOA_Update moves from 203 to 21.
        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                    AppletIDType.Applet_7_MOA, _
                    BlockIDType.Block_1, _
                    New List(Of UInt32)(Offsets), _
                    New List(Of UInt32)(Lengths))

    End Sub
    ''' <summary>
    ''' Appends MOD version 1: thirty-one fields from offset 4 to 530, with no sign field.
    ''' </summary>
    Private Sub Append_MOD_Block1_v0001()
        ' The four 30-byte fields after MOD_RegisDate run from 25 to 145, where the 4-byte
        ' MOD_SelectYear begins.
        Dim FieldIDs() As DataField_MOD_Block1_v0001 = { _
            DataField_MOD_Block1_v0001.MOD_PID, _
            DataField_MOD_Block1_v0001.MOD_RegisDate, _
            DataField_MOD_Block1_v0001.MOD_AddrHNo, _
            DataField_MOD_Block1_v0001.MOD_AddrTT, _
            DataField_MOD_Block1_v0001.MOD_AddrAA, _
            DataField_MOD_Block1_v0001.MOD_AddrCC, _
            DataField_MOD_Block1_v0001.MOD_SelectYear, _
            DataField_MOD_Block1_v0001.MOD_SelectType, _
            DataField_MOD_Block1_v0001.MOD_SelectResult, _
            DataField_MOD_Block1_v0001.MOD_StdID, _
            DataField_MOD_Block1_v0001.MOD_StdLv, _
            DataField_MOD_Block1_v0001.MOD_StdYear, _
            DataField_MOD_Block1_v0001.MOD_StdDocNo, _
            DataField_MOD_Block1_v0001.MOD_StdDocNoDate, _
            DataField_MOD_Block1_v0001.MOD_InGroupDate, _
            DataField_MOD_Block1_v0001.MOD_Department, _
            DataField_MOD_Block1_v0001.MOD_Rank, _
            DataField_MOD_Block1_v0001.MOD_Logo, _
            DataField_MOD_Block1_v0001.MOD_Group, _
            DataField_MOD_Block1_v0001.MOD_Unit2_3, _
            DataField_MOD_Block1_v0001.MOD_Unit5, _
            DataField_MOD_Block1_v0001.MOD_CallDate, _
            DataField_MOD_Block1_v0001.MOD_CallResult, _
            DataField_MOD_Block1_v0001.MOD_BodyChkDate, _
            DataField_MOD_Block1_v0001.MOD_BodyChkResult, _
            DataField_MOD_Block1_v0001.MOD_ReserveType, _
            DataField_MOD_Block1_v0001.MOD_Reserve1Date, _
            DataField_MOD_Block1_v0001.MOD_Reserve2Date, _
            DataField_MOD_Block1_v0001.MOD_Reserve3Date, _
            DataField_MOD_Block1_v0001.MOD_RetireDate, _
            DataField_MOD_Block1_v0001.MOD_Update}

        ' The row breaks here (18 entries, then 13) do not line up with those in Lengths (17, then
        ' 14), so pair entries by index, not by row. The last field, MOD_Update, ends at 522 + 8 =
        ' 530.
        Dim Offsets() As UInt32 = { _
            4, 17, 25, 55, 85, 115, 145, 149, 150, 180, 190, 191, 195, 215, 223, 231, 246, 261, _
            274, 284, 334, 384, 392, 422, 430, 460, 490, 498, 506, 514, 522}

        Dim Lengths() As UInt32 = { _
            13, 8, 30, 30, 30, 30, 4, 1, 30, 10, 1, 4, 20, 8, 8, 15, 15, _
            13, 10, 50, 50, 8, 30, 8, 30, 30, 8, 8, 8, 8, 8}

        ' Version 1 is the only MOD layout, so this is the one Append for the pair Applet_8_MOD
        ' and Block_1.
        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_8_MOD, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))

    End Sub
    ''' <summary>
    ''' Appends NEP version 1: twenty fields from offset 4 to 193.
    ''' </summary>
    Private Sub Append_NEP_Block1_v0001()
        ' After the five leading fields come six DT pairs. Each pair is a one-byte field followed
        ' by a Desc field of varying width: 11, 25, 27, 29, 8 and 11 bytes.
        Dim FieldIDs() As DataField_NEP_Block1_v0001 = { _
            DataField_NEP_Block1_v0001.NEP_DisabilityStatus, _
            DataField_NEP_Block1_v0001.NEP_RegdateNEP, _
            DataField_NEP_Block1_v0001.NEP_RegdateNHSO, _
            DataField_NEP_Block1_v0001.NEP_RegdateSSI, _
            DataField_NEP_Block1_v0001.NEP_Transdate, _
            DataField_NEP_Block1_v0001.NEP_DT1, _
            DataField_NEP_Block1_v0001.NEP_DT1Desc, _
            DataField_NEP_Block1_v0001.NEP_DT2, _
            DataField_NEP_Block1_v0001.NEP_DT2Desc, _
            DataField_NEP_Block1_v0001.NEP_DT3, _
            DataField_NEP_Block1_v0001.NEP_DT3Desc, _
            DataField_NEP_Block1_v0001.NEP_DT4, _
            DataField_NEP_Block1_v0001.NEP_DT4Desc, _
            DataField_NEP_Block1_v0001.NEP_DT5, _
            DataField_NEP_Block1_v0001.NEP_DT5Desc, _
            DataField_NEP_Block1_v0001.NEP_DT6, _
            DataField_NEP_Block1_v0001.NEP_DT6Desc, _
            DataField_NEP_Block1_v0001.NEP_GuardianPID, _
            DataField_NEP_Block1_v0001.NEP_GuardianRelation, _
            DataField_NEP_Block1_v0001.NEP_BDStatus}

        ' NEP_BDStatus, one byte at 192, ends the block at 193.
        Dim Offsets() As UInt32 = { _
            4, 5, 13, 21, 29, 37, 38, 49, 50, 75, 76, 103, 104, 133, _
            134, 142, 143, 154, 167, 192}

        ' Because the Desc widths differ, the pairs do not repeat at a fixed stride. NEP_DT1 sits
        ' at 37, NEP_DT2 at 37 + 1 + 11 = 49, and NEP_DT3 at 49 + 1 + 25 = 75.
        Dim Lengths() As UInt32 = { _
            1, 8, 8, 8, 8, 1, 11, 1, 25, 1, 27, 1, 29, 1, 8, 1, 11, 13, 25, 1}

        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                    AppletIDType.Applet_9_NEP, _
                    BlockIDType.Block_1, _
                    New List(Of UInt32)(Offsets), _
                    New List(Of UInt32)(Lengths))
    End Sub
    Private Sub Append_NEP_Block1_v0002()
        ' Twenty-two ids: version 1's twenty in the same order, then NEP_DT7 and NEP_DT7Desc.
        Dim FieldIDs() As DataField_NEP_Block1_v0002 = { _
            DataField_NEP_Block1_v0002.NEP_DisabilityStatus, _
            DataField_NEP_Block1_v0002.NEP_RegdateNEP, _
            DataField_NEP_Block1_v0002.NEP_RegdateNHSO, _
            DataField_NEP_Block1_v0002.NEP_RegdateSSI, _
            DataField_NEP_Block1_v0002.NEP_Transdate, _
            DataField_NEP_Block1_v0002.NEP_DT1, _
            DataField_NEP_Block1_v0002.NEP_DT1Desc, _
            DataField_NEP_Block1_v0002.NEP_DT2, _
            DataField_NEP_Block1_v0002.NEP_DT2Desc, _
            DataField_NEP_Block1_v0002.NEP_DT3, _
            DataField_NEP_Block1_v0002.NEP_DT3Desc, _
            DataField_NEP_Block1_v0002.NEP_DT4, _
            DataField_NEP_Block1_v0002.NEP_DT4Desc, _
            DataField_NEP_Block1_v0002.NEP_DT5, _
            DataField_NEP_Block1_v0002.NEP_DT5Desc, _
            DataField_NEP_Block1_v0002.NEP_DT6, _
            DataField_NEP_Block1_v0002.NEP_DT6Desc, _
            DataField_NEP_Block1_v0002.NEP_GuardianPID, _
            DataField_NEP_Block1_v0002.NEP_GuardianRelation, _
            DataField_NEP_Block1_v0002.NEP_BDStatus, _
            DataField_NEP_Block1_v0002.NEP_DT7, _
            DataField_NEP_Block1_v0002.NEP_DT7Desc}

        ' The first twenty entries match version 1. NEP_DT7 at 193 and NEP_DT7Desc at 194 follow
        ' where version 1 ends.
        Dim Offsets() As UInt32 = { _
            4, 5, 13, 21, 29, 37, 38, 49, 50, 75, 76, 103, 104, 133, _
            134, 142, 143, 154, 167, 192, 193, 194}

        ' The two added lengths, 1 and 8, form a seventh pair that ends at 194 + 8 = 202.
        Dim Lengths() As UInt32 = { _
            1, 8, 8, 8, 8, 1, 11, 1, 25, 1, 27, 1, 29, 1, 8, 1, 11, 13, 25, 1, 1, 8}

        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_9_NEP, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends MOE version 1: forty-one fields from offset 4 to 1142.
    ''' </summary>
    Private Sub Append_MOE_Block1_v0001()
        ' The ids form ten groups of four, then MOE_Update.
        Dim FieldIDs() As DataField_MOE_Block1_v0001 = { _
            DataField_MOE_Block1_v0001.MOE_Degree1, _
            DataField_MOE_Block1_v0001.MOE_Faculty1, _
            DataField_MOE_Block1_v0001.MOE_Major1, _
            DataField_MOE_Block1_v0001.MOE_GradDate1, _
            DataField_MOE_Block1_v0001.MOE_Degree2, _
            DataField_MOE_Block1_v0001.MOE_Faculty2, _
            DataField_MOE_Block1_v0001.MOE_Major2, _
            DataField_MOE_Block1_v0001.MOE_GradDate2, _
            DataField_MOE_Block1_v0001.MOE_Degree3, _
            DataField_MOE_Block1_v0001.MOE_Faculty3, _
            DataField_MOE_Block1_v0001.MOE_Major3, _
            DataField_MOE_Block1_v0001.MOE_GradDate3, _
            DataField_MOE_Block1_v0001.MOE_Degree4, _
            DataField_MOE_Block1_v0001.MOE_Faculty4, _
            DataField_MOE_Block1_v0001.MOE_Major4, _
            DataField_MOE_Block1_v0001.MOE_GradDate4, _
            DataField_MOE_Block1_v0001.MOE_Degree5, _
            DataField_MOE_Block1_v0001.MOE_Faculty5, _
            DataField_MOE_Block1_v0001.MOE_Major5, _
            DataField_MOE_Block1_v0001.MOE_GradDate5, _
            DataField_MOE_Block1_v0001.MOE_Degree6, _
            DataField_MOE_Block1_v0001.MOE_Faculty6, _
            DataField_MOE_Block1_v0001.MOE_Major6, _
            DataField_MOE_Block1_v0001.MOE_GradDate6, _
            DataField_MOE_Block1_v0001.MOE_Degree7, _
            DataField_MOE_Block1_v0001.MOE_Faculty7, _
            DataField_MOE_Block1_v0001.MOE_Major7, _
            DataField_MOE_Block1_v0001.MOE_GradDate7, _
            DataField_MOE_Block1_v0001.MOE_Degree8, _
            DataField_MOE_Block1_v0001.MOE_Faculty8, _
            DataField_MOE_Block1_v0001.MOE_Major8, _
            DataField_MOE_Block1_v0001.MOE_GradDate8, _
            DataField_MOE_Block1_v0001.MOE_Degree9, _
            DataField_MOE_Block1_v0001.MOE_Faculty9, _
            DataField_MOE_Block1_v0001.MOE_Major9, _
            DataField_MOE_Block1_v0001.MOE_GradDate9, _
            DataField_MOE_Block1_v0001.MOE_Degree10, _
            DataField_MOE_Block1_v0001.MOE_Faculty10, _
            DataField_MOE_Block1_v0001.MOE_Major10, _
            DataField_MOE_Block1_v0001.MOE_GradDate10, _
            DataField_MOE_Block1_v0001.MOE_Update}

        ' Ten groups of Degree, Faculty, Major and GradDate, each 17 + 8 + 80 + 8 = 113 bytes.
        ' Group k starts at 4 + 113 × (k − 1), and MOE_Update follows the tenth at 4 + 10 × 113 =
        ' 1134.
        Dim Offsets() As UInt32 = { _
            4, 21, 29, 109, 117, 134, 142, 222, 230, 247, 255, _
            335, 343, 360, 368, 448, 456, 473, 481, 561, 569, 586, 594, _
            674, 682, 699, 707, 787, 795, 812, 820, 900, 908, 925, 933, _
            1013, 1021, 1038, 1046, 1126, 1134}

        ' Each run of 17, 8, 80, 8 is one group. The final 8 is MOE_Update, which ends the block
        ' at 1134 + 8 = 1142.
        Dim Lengths() As UInt32 = { _
            17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, _
            17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, _
            17, 8, 80, 8, 17, 8, 80, 8, 8}

        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                        AppletIDType.Applet_10_MOE, _
                        BlockIDType.Block_1, _
                        New List(Of UInt32)(Offsets), _
                        New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends MOE version 2: forty-nine fields filed under the same applet and block as version 1.
    ''' </summary>
    Private Sub Append_MOE_Block1_v0002()
        ' Eight groups of six, then MOE_Update. Version 2 has two groups fewer than version 1, but
        ' each group adds MOE_GPA and MOE_Graduate.
        Dim FieldIDs() As DataField_MOE_Block1_v0002 = { _
            DataField_MOE_Block1_v0002.MOE_Degree1, _
            DataField_MOE_Block1_v0002.MOE_Faculty1, _
            DataField_MOE_Block1_v0002.MOE_Major1, _
            DataField_MOE_Block1_v0002.MOE_GPA1, _
            DataField_MOE_Block1_v0002.MOE_Graduate1, _
            DataField_MOE_Block1_v0002.MOE_GradDate1, _
            DataField_MOE_Block1_v0002.MOE_Degree2, _
            DataField_MOE_Block1_v0002.MOE_Faculty2, _
            DataField_MOE_Block1_v0002.MOE_Major2, _
            DataField_MOE_Block1_v0002.MOE_GPA2, _
            DataField_MOE_Block1_v0002.MOE_Graduate2, _
            DataField_MOE_Block1_v0002.MOE_GradDate2, _
            DataField_MOE_Block1_v0002.MOE_Degree3, _
            DataField_MOE_Block1_v0002.MOE_Faculty3, _
            DataField_MOE_Block1_v0002.MOE_Major3, _
            DataField_MOE_Block1_v0002.MOE_GPA3, _
            DataField_MOE_Block1_v0002.MOE_Graduate3, _
            DataField_MOE_Block1_v0002.MOE_GradDate3, _
            DataField_MOE_Block1_v0002.MOE_Degree4, _
            DataField_MOE_Block1_v0002.MOE_Faculty4, _
            DataField_MOE_Block1_v0002.MOE_Major4, _
            DataField_MOE_Block1_v0002.MOE_GPA4, _
            DataField_MOE_Block1_v0002.MOE_Graduate4, _
            DataField_MOE_Block1_v0002.MOE_GradDate4, _
            DataField_MOE_Block1_v0002.MOE_Degree5, _
            DataField_MOE_Block1_v0002.MOE_Faculty5, _
            DataField_MOE_Block1_v0002.MOE_Major5, _
            DataField_MOE_Block1_v0002.MOE_GPA5, _
            DataField_MOE_Block1_v0002.MOE_Graduate5, _
            DataField_MOE_Block1_v0002.MOE_GradDate5, _
            DataField_MOE_Block1_v0002.MOE_Degree6, _
            DataField_MOE_Block1_v0002.MOE_Faculty6, _
            DataField_MOE_Block1_v0002.MOE_Major6, _
            DataField_MOE_Block1_v0002.MOE_GPA6, _
            DataField_MOE_Block1_v0002.MOE_Graduate6, _
            DataField_MOE_Block1_v0002.MOE_GradDate6, _
            DataField_MOE_Block1_v0002.MOE_Degree7, _
            DataField_MOE_Block1_v0002.MOE_Faculty7, _
            DataField_MOE_Block1_v0002.MOE_Major7, _
            DataField_MOE_Block1_v0002.MOE_GPA7, _
            DataField_MOE_Block1_v0002.MOE_Graduate7, _
            DataField_MOE_Block1_v0002.MOE_GradDate7, _
            DataField_MOE_Block1_v0002.MOE_Degree8, _
            DataField_MOE_Block1_v0002.MOE_Faculty8, _
            DataField_MOE_Block1_v0002.MOE_Major8, _
            DataField_MOE_Block1_v0002.MOE_GPA8, _
            DataField_MOE_Block1_v0002.MOE_Graduate8, _
            DataField_MOE_Block1_v0002.MOE_GradDate8, _
            DataField_MOE_Block1_v0002.MOE_Update}

        ' Eight groups of six fields, each 17 + 8 + 50 + 4 + 50 + 8 = 137 bytes. Group k starts at
        ' 4 + 137 × (k − 1), and MOE_Update sits at 4 + 8 × 137 = 1100. Degree1, Faculty1 and
        ' Major1 keep their version 1 offsets, but Major shrinks from 80 to 50 bytes, so every
        ' offset after it differs from version 1.
        Dim Offsets() As UInt32 = { _
            4, 21, 29, 79, 83, 133, 141, 158, 166, 216, 220, _
            270, 278, 295, 303, 353, 357, 407, 415, 432, 440, 490, 494, _
            544, 552, 569, 577, 627, 631, 681, 689, 706, 714, 764, 768, _
            818, 826, 843, 851, 901, 905, 955, 963, 980, 988, 1038, 1042, _
            1092, 1100}

        ' The final 8 is MOE_Update at 1100, which ends the block at 1108, 34 bytes short of
        ' version 1's end at 1142.
        Dim Lengths() As UInt32 = { _
            17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, _
            50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, _
            50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 8}

        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                AppletIDType.Applet_10_MOE, _
                BlockIDType.Block_1, _
                New List(Of UInt32)(Offsets), _
                New List(Of UInt32)(Lengths))
    End Sub
    ''' <summary>
    ''' Appends MOI5 version 1: three fields ending at 175 + 8 = 183, with no sign field.
    ''' </summary>
    Private Sub Append_MOI5_Block1_v0001()
        Dim FieldIDs() As DataField_MOI5_Block1_v0001 = { _
            DataField_MOI5_Block1_v0001.HID_Public, _
            DataField_MOI5_Block1_v0001.Address_Public, _
            DataField_MOI5_Block1_v0001.MOI5_Update}

        ' HID_Public and Address_Public take the same offsets and lengths as HID and Address in
        ' MOI block 2: 11 bytes at 4 and 160 bytes at 15.
        Dim Offsets() As UInt32 = { _
            4, 15, 175}

        ' MOI5_Update at 175 takes the position where RDescHouse starts in MOI block 2.
        Dim Lengths() As UInt32 = { _
            11, 160, 8}

        ' Filed under Applet_11_MOI5 and Block_1. Both applet arrays in GetAppletList include
        ' MOI5, so this layout is listed in both modes.
        _DataDic.Append(New List(Of UInt32)(FieldIDs), _
                       AppletIDType.Applet_11_MOI5, _
                       BlockIDType.Block_1, _
                       New List(Of UInt32)(Offsets), _
                       New List(Of UInt32)(Lengths))
    End Sub
#End Region

End Class
