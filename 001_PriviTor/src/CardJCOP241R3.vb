''' <summary>
''' Layout table for the JCOP241R3 card model. The constructor fixes which applets, blocks and
''' block versions this object exposes. SetDataLayout then adds the field offsets and lengths of
''' one block version to _DataDic.
''' </summary>
Public Class CardJCOP241R3
    Inherits BaseCard

    ''' <summary>
    ''' Holds Type_6_JCOP241R3, the one card type this class accepts. The constructor's check names
    ''' that enum member directly, so changing this constant alone does not change which type the
    ''' constructor accepts.
    ''' </summary>
    Private Const CARD_TYPE As TypeOfCardType = TypeOfCardType.Type_6_JCOP241R3

    ''' <summary>
    ''' Card Constructor
    ''' </summary>
    ''' <param name="intCardType">ประเภท Smart Card</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal intCardType As Integer)
        ' This overload leaves out private applets and blocks, so the card carries only the
        ' public set.
        Me.New(intCardType, False)
    End Sub

    ''' <summary>
    ''' blnIncludePrivate decides which applets and blocks are listed. It cannot be changed
    ''' after construction, because the lists are built here.
    ''' </summary>
    Public Sub New(ByVal intCardType As Integer, ByVal blnIncludePrivate As Boolean)
        ' intCardType reaches the base constructor as a raw Integer. This class keeps the object
        ' only if _TypeOfCard equals Type_6_JCOP241R3 once the base constructor returns; an
        ' integer that leaves any other type there ends in the exception below.
        MyBase.New(intCardType)

        ' The type check runs after the base constructor, so it sees the value that
        ' constructor left in _TypeOfCard. Any type other than Type_6_JCOP241R3 throws before
        ' any list is built.
        If _TypeOfCard <> TypeOfCardType.Type_6_JCOP241R3 Then
            ' A plain Exception is raised, so a caller cannot catch this case by a narrower
            ' exception type. GetAppletList has not run yet at this point, so no applet, block or
            ' version list has been added by this constructor.
            Throw New Exception("Card Type ไม่ถูกต้อง")
        End If

        ' This must be set before GetAppletList and GetBlockListInApplet run, because both
        ' read _IncludePrivate to choose between the public and private arrays.
        _IncludePrivate = blnIncludePrivate

        '=== Get Applet List ===
        GetAppletList()

        '=== Init Blocks and Versions Dictionary ===
        For Each ApplicationID In _Applets
            ' Dictionary.Add throws ArgumentException on a duplicate key, so each applet may
            ' appear only once in _Applets.
            _Blocks.Add(ApplicationID, GetBlockListInApplet(ApplicationID))

            ' Versions are looked up only for blocks that GetBlockListInApplet returned. Every
            ' such block has an entry in GetBlockVersionListInBlock's table, so the lookup
            ' there does not fail.
            Dim BlocksVersionDic As New Dictionary(Of BlockIDType, List(Of UShort))
            ' The loop walks the list just stored in _Blocks, so version entries are created in
            ' the order GetBlockListInApplet returned the blocks. In the public set Applet_1_MOI
            ' yields only Block_1 with versions {3, 4}. In the private set Block_2 with {3}
            ' follows it.
            For Each BlockID In _Blocks(ApplicationID)
                ' Each call builds and returns a new list, so no two blocks share a version list.
                ' The key is the block alone, and that is unique here because no applet's block
                ' list names the same block twice.
                BlocksVersionDic.Add(BlockID, GetBlockVersionListInBlock(ApplicationID, BlockID))
            Next

            ' _BlockVersions is keyed by applet, and each value is an inner dictionary from block
            ' to versions. After construction it has eight applet keys in the public set and
            ' eleven in the private set, one per entry of _Applets.
            _BlockVersions.Add(ApplicationID, BlocksVersionDic)
        Next

        ' The layout dictionary starts empty. Field positions are added only when
        ' SetDataLayout is called for a given applet, block and version.
        _DataDic = New DataFieldDic
    End Sub

    ''' <summary>
    ''' ทำการเขียน Data Layout ทีละ Block Ver และเพิ่มลง Dictionary
    ''' </summary>
    ''' <param name="AppletID">Applet ID</param>
    ''' <param name="BlockID">Block ID</param>
    ''' <param name="BlockVersion">Block Version</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function SetDataLayout(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType, ByVal BlockVersion As UShort) As Boolean

        ' Every version listed by GetBlockVersionListInBlock needs a matching case here. A
        ' combination without a case appends nothing and returns False.
        Select Case AppletID
            ' Each outer case matches one applet. The inner Selects on BlockID and BlockVersion
            ' have no Case Else, so an unmatched block or version drops out of the whole outer
            ' Select and reaches Return False. For example, Applet_1_MOI, Block_1, version 5
            ' matches the applet and the block but no version, so nothing is appended.
            Case AppletIDType.Applet_1_MOI
                ' This applet handles two blocks, Block_1 and Block_2. These are the same two
                ' blocks that GetBlockListInApplet lists for Applet_1_MOI in the private set.
                Select Case BlockID
                
                    Case BlockIDType.Block_1
                        ' Versions 3 and 4 here match the {3, 4} array for this block in
                        ' GetBlockVersionListInBlock. Each version calls its own Append method,
                        ' which uses its own field enum type.
                        Select Case BlockVersion
                            Case 3
                                ' The function returns right after the Append call. A single
                                ' successful call therefore adds exactly one block version's
                                ' layout to _DataDic, never more.
                                Append_MOI_Block1_v0003()
                                Return True
                            Case 4
                                Append_MOI_Block1_v0004()
                                Return True
                        End Select

                    ' GetBlockListInApplet lists Block_2 for this applet only when private data is
                    ' included. SetDataLayout itself never reads _IncludePrivate or _Applets, so
                    ' whether this case matches depends only on the arguments passed in.
                    Case BlockIDType.Block_2
                        Select Case BlockVersion
                            Case 3
                                Append_MOI_Block2_v0003()
                                Return True
                        End Select

                End Select

            ' Applet_2_MOI2, Applet_3_MOI3 and Applet_4_MOI4 appear only in the private applet
            ' list. Like Block_2 above, their cases are matched on the arguments alone, and each
            ' accepts only Block_1 at version 3.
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

            ' From Applet_5_WVOT onward each applet has a case for Block_1 only. The accepted
            ' version equals the single value in that applet's version array: 2 for WVOT, NHSO and
            ' MOA, and 1 for MOD and MOI5.
            Case AppletIDType.Applet_5_WVOT
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 2
                                Append_WVOT_Block1_v0002()
                                Return True
                        End Select
                End Select

            ' NHSO accepts version 2 only. Its layout has 18 fields, starts at offset 4 and
            ' carries no 256-byte sign entry.
            Case AppletIDType.Applet_6_NHSO
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 2
                                Append_NHSO_Block1_v0002()
                                Return True
                        End Select
                End Select

            ' MOA accepts version 2 only and appends the longest field list in this class, 84
            ' entries.
            Case AppletIDType.Applet_7_MOA
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 2
                                Append_MOA_Block1_v0002()
                                Return True
                        End Select
                End Select

            ' MOD accepts version 1 only. Its layout has 31 fields, and the block ends at offset
            ' 530.
            Case AppletIDType.Applet_8_MOD
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 1
                                Append_MOD_Block1_v0001()
                                Return True
                        End Select
                End Select

            ' Applet_9_NEP and Applet_10_MOE each accept versions 1 and 2, matching their {1, 2}
            ' arrays. For NEP the two versions append different field counts: 20 for version 1 and
            ' 22 for version 2.
            Case AppletIDType.Applet_9_NEP
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 1
                                Append_NEP_Block1_v0001()
                                Return True
                            ' Both NEP versions can be selected. The caller's BlockVersion alone
                            ' decides which layout is appended, since nothing here checks which
                            ' version the card holds.
                            Case 2
                                Append_NEP_Block1_v0002()
                                Return True
                        End Select
                End Select

            ' The two MOE versions differ in shape. Version 1 appends 41 fields in ten groups, and
            ' version 2 appends 49 fields in eight larger groups.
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

            ' Applet_11_MOI5 is the last case. It appears in both the public and the private
            ' applet lists, unlike the three MOI applets before WVOT.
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

        ' Reached for any applet, block or version without a case above. _DataDic is left
        ' unchanged.
        Return False
    End Function

    ''' <summary>
    ''' Card มี Applet อะไรบ้าง
    ''' </summary>
    ''' <remarks></remarks>
    Friend Overrides Sub GetAppletList()
        ' The public set leaves out Applet_2_MOI2, Applet_3_MOI3 and Applet_4_MOI4. All other
        ' applets are in both sets, in the same order.
        Dim Public_AppletArray() As AppletIDType = New AppletIDType() {AppletIDType.Applet_1_MOI, AppletIDType.Applet_5_WVOT, AppletIDType.Applet_6_NHSO, AppletIDType.Applet_7_MOA, AppletIDType.Applet_8_MOD, AppletIDType.Applet_9_NEP, AppletIDType.Applet_10_MOE, AppletIDType.Applet_11_MOI5}
        ' The public array holds eight applets and the private array eleven. The chosen order
        ' becomes the order of _Applets, and so the order in which the constructor fills _Blocks
        ' and _BlockVersions.
        Dim Private_AppletArray() As AppletIDType = New AppletIDType() {AppletIDType.Applet_1_MOI, AppletIDType.Applet_2_MOI2, AppletIDType.Applet_3_MOI3, AppletIDType.Applet_4_MOI4, AppletIDType.Applet_5_WVOT, AppletIDType.Applet_6_NHSO, AppletIDType.Applet_7_MOA, AppletIDType.Applet_8_MOD, AppletIDType.Applet_9_NEP, AppletIDType.Applet_10_MOE, AppletIDType.Applet_11_MOI5}
        ' AddRange appends to _Applets. Calling this a second time would list every applet
        ' twice, and the Add loop in the constructor would then throw.
        _Applets.AddRange(If(_IncludePrivate, Private_AppletArray, Public_AppletArray))
    End Sub

    ''' <summary>
    ''' ภายใน Applet จะมี Block อะไรบ้าง
    ''' </summary>
    ''' <param name="AppletID">Applet ID</param>
    ''' <returns>Blocks List</returns>
    ''' <remarks></remarks>
    Friend Overrides Function GetBlockListInApplet(ByVal AppletID As AppletIDType) As List(Of BlockIDType)
        ' An applet not handled below returns an empty list, so it gets no blocks and no
        ' versions.
        Dim lstBlock As New List(Of BlockIDType)

        ' Every applet in either applet array has a case below. So during construction no applet
        ' falls through to the empty list left by a missing case.
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                ' The private order is Block_1 then Block_2. The constructor keeps this order in
                ' _Blocks and in the inner version dictionary it builds from that list.
                Dim Private_BlockArray() As BlockIDType = New BlockIDType() {BlockIDType.Block_1, BlockIDType.Block_2}
                Dim Public_BlockArray() As BlockIDType = New BlockIDType() {BlockIDType.Block_1}
                ' Block_2 of Applet_1_MOI is listed only when private data is included.
                ' Block_1 is always listed.
                lstBlock.AddRange(If(_IncludePrivate, Private_BlockArray, Public_BlockArray))
            Case AppletIDType.Applet_2_MOI2
                ' In the public set this returns an empty list. The public applet list does
                ' not contain this applet in any case.
                If _IncludePrivate Then lstBlock.Add(BlockIDType.Block_1)
            ' Applet_3_MOI3 and Applet_4_MOI4 follow the same rule as Applet_2_MOI2. Each gets
            ' Block_1 only when private data is included, and an empty list otherwise.
            Case AppletIDType.Applet_3_MOI3
                If _IncludePrivate Then lstBlock.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_4_MOI4
                If _IncludePrivate Then lstBlock.Add(BlockIDType.Block_1)
            ' From here on the result does not depend on _IncludePrivate. Each of these seven
            ' applets always gets Block_1 alone, which is exactly the block SetDataLayout handles
            ' for them.
            Case AppletIDType.Applet_5_WVOT
                lstBlock.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_6_NHSO
                lstBlock.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_7_MOA
                lstBlock.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_8_MOD
                lstBlock.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_9_NEP
                lstBlock.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_10_MOE
                lstBlock.Add(BlockIDType.Block_1)
            Case AppletIDType.Applet_11_MOI5
                lstBlock.Add(BlockIDType.Block_1)
        End Select

        ' A new list is created on every call. The entries that the constructor stores in _Blocks
        ' therefore never share one list object.
        Return lstBlock
    End Function


    ''' <summary>
    ''' ใน Block นั้น ๆ มี Version อะไรบ้าง
    ''' </summary>
    ''' <param name="AppletID">Applet ID</param>
    ''' <param name="BlockID">Block ID</param>
    ''' <returns>BlockVersion List</returns>
    ''' <remarks></remarks>
    Friend Overrides Function GetBlockVersionListInBlock(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType) As List(Of UShort)
        ' The table is rebuilt on every call and holds only the blocks of the requested
        ' applet.
        Dim BlockVers As New Dictionary(Of BlockIDType, UShort())

        ' Each case adds only its own applet's blocks. The table therefore has two keys for
        ' Applet_1_MOI and one key for every other handled applet.
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                ' Version values are listed in ascending order, and the list returned below keeps
                ' that order. So Block_1 of Applet_1_MOI yields [3, 4] and the constructor stores
                ' them in that order.
                Dim Block1_Vers() As UShort = New UShort() {3, 4}
                ' Block_2 is added to this table whether or not _IncludePrivate is set. The
                ' constructor asks for it only when GetBlockListInApplet listed Block_2, which
                ' happens in the private set.
                Dim Block2_Vers() As UShort = New UShort() {3}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)
                BlockVers.Add(BlockIDType.Block_2, Block2_Vers)

            Case AppletIDType.Applet_2_MOI2
                Dim Block1_Vers() As UShort = New UShort() {3}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)

            Case AppletIDType.Applet_3_MOI3
                Dim Block1_Vers() As UShort = New UShort() {3}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)

            Case AppletIDType.Applet_4_MOI4
                Dim Block1_Vers() As UShort = New UShort() {3}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)

            ' WVOT, NHSO and MOA each offer version 2 only, and SetDataLayout accepts exactly that
            ' version for each of them.
            Case AppletIDType.Applet_5_WVOT
                Dim Block1_Vers() As UShort = New UShort() {2}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)

            Case AppletIDType.Applet_6_NHSO
                Dim Block1_Vers() As UShort = New UShort() {2}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)

            Case AppletIDType.Applet_7_MOA
                Dim Block1_Vers() As UShort = New UShort() {2}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)

            ' MOD and, further down, MOI5 each offer version 1 only.
            Case AppletIDType.Applet_8_MOD
                Dim Block1_Vers() As UShort = New UShort() {1}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)

            ' NEP and MOE each list two versions, so the constructor stores [1, 2] for their
            ' Block_1, and SetDataLayout has a case for each value.
            Case AppletIDType.Applet_9_NEP
                Dim Block1_Vers() As UShort = New UShort() {1, 2}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)

            Case AppletIDType.Applet_10_MOE
                Dim Block1_Vers() As UShort = New UShort() {1, 2}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)

            Case AppletIDType.Applet_11_MOI5
                Dim Block1_Vers() As UShort = New UShort() {1}
                BlockVers.Add(BlockIDType.Block_1, Block1_Vers)
                
        End Select

        ' The Dictionary indexer throws KeyNotFoundException if BlockID has no entry for this
        ' applet, for example Block_2 of Applet_2_MOI2, or any applet not handled above.
        Return BlockVers(BlockID).ToList
    End Function

    ''' <summary>
    ''' Write Data Layout Block Version ของ Block นั้น ๆ และเพิ่มลง Dictionary
    ''' </summary>
    ''' <remarks></remarks>

#Region "MOI.Applet_1 layout"
    ''' <summary>
    ''' Fields, Offset and Length are parallel arrays: index i of each describes the same field.
    ''' Adding, removing or reordering a field means editing all three at the same index.
    ''' </summary>
    Private Sub Append_MOI_Block1_v0003()
        ' Fifteen fields, and Offset and Length below each have fifteen entries too. The last
        ' field, the sign, takes 256 bytes, the same length as the sign entries of Block_2 and of
        ' the MOI2, MOI3 and MOI4 blocks.
        Dim Fields As DataField_MOI_Block1_v0003() = New DataField_MOI_Block1_v0003() _
        {DataField_MOI_Block1_v0003.PID _
        , DataField_MOI_Block1_v0003.NameTH _
        , DataField_MOI_Block1_v0003.NameEN _
        , DataField_MOI_Block1_v0003.DOB _
        , DataField_MOI_Block1_v0003.Sex _
        , DataField_MOI_Block1_v0003.DocNo _
        , DataField_MOI_Block1_v0003.IssuePlace _
        , DataField_MOI_Block1_v0003.IssueCode _
        , DataField_MOI_Block1_v0003.IssueDate _
        , DataField_MOI_Block1_v0003.ExpireDate _
        , DataField_MOI_Block1_v0003.CardType _
        , DataField_MOI_Block1_v0003.ImageFace _
        , DataField_MOI_Block1_v0003.AddressOnCard _
        , DataField_MOI_Block1_v0003.DocNoFull _
        , DataField_MOI_Block1_v0003.MOI_Block1_v0003_Sign}

        ' Each offset equals the previous offset plus the previous length, starting at 4: 4 +
        ' 13 = 17, 17 + 100 = 117. ImageFace runs from 377 to 377 + 5120 = 5497. The last
        ' field ends at 5671 + 256 = 5927.
        Dim Offset As UInteger() = New UInteger() _
        {4, 17, 117, 217, 225, 226, 246, 346, 359, 367, 375, 377, 5497, 5657, 5671}

        ' ImageFace at index 11 takes 5120 bytes, which is most of the block. Nothing in this
        ' class derives offsets from lengths, so changing any length here means recomputing every
        ' later offset by hand. For example, one byte more for Sex would move DocNo from 226 to
        ' 227 and every field after it.
        Dim Length As UInteger() = New UInteger() _
        {13, 100, 100, 8, 1, 20, 100, 13, 8, 8, 2, 5120, 160, 14, 256}

        ' The enum arrays are passed as UInteger lists, so the field identifiers reach
        ' _DataDic as numbers in the same order as Offset and Length.
        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_1_MOI, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))

    End Sub

    ''' <summary>
    ''' Version 4 has exactly the same offsets and lengths as version 3; only the enum type
    ''' differs. A change to one version's arrays does not carry over to the other.
    ''' </summary>
    Private Sub Append_MOI_Block1_v0004()
        ' Same field names, count (15) and order as version 3. Only the enum type differs, and
        ' with it the name of the sign member.
        Dim Fields As DataField_MOI_Block1_v0004() = New DataField_MOI_Block1_v0004() _
        {DataField_MOI_Block1_v0004.PID _
        , DataField_MOI_Block1_v0004.NameTH _
        , DataField_MOI_Block1_v0004.NameEN _
        , DataField_MOI_Block1_v0004.DOB _
        , DataField_MOI_Block1_v0004.Sex _
        , DataField_MOI_Block1_v0004.DocNo _
        , DataField_MOI_Block1_v0004.IssuePlace _
        , DataField_MOI_Block1_v0004.IssueCode _
        , DataField_MOI_Block1_v0004.IssueDate _
        , DataField_MOI_Block1_v0004.ExpireDate _
        , DataField_MOI_Block1_v0004.CardType _
        , DataField_MOI_Block1_v0004.ImageFace _
        , DataField_MOI_Block1_v0004.AddressOnCard _
        , DataField_MOI_Block1_v0004.DocNoFull _
        , DataField_MOI_Block1_v0004.MOI_Block1_v0004_Sign}

        Dim Offset As UInteger() = New UInteger() _
        {4, 17, 117, 217, 225, 226, 246, 346, 359, 367, 375, 377, 5497, 5657, 5671}

        Dim Length As UInteger() = New UInteger() _
        {13, 100, 100, 8, 1, 20, 100, 13, 8, 8, 2, 5120, 160, 14, 256}

        ' Append receives the applet and block but no version number, so versions 3 and 4 are both
        ' filed under Applet_1_MOI and Block_1. The version reaches _DataDic only through which
        ' enum's values make up the field list.
        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_1_MOI, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))

    End Sub

    ''' <summary>
    ''' This is the only layout in this class for a second block. It is appended under Applet_1_MOI
    ''' with Block_2.
    ''' </summary>
    Private Sub Append_MOI_Block2_v0003()
        ' Fourteen fields. The two parent groups are the same size, FID 13, FaName 80 and FNAT 20
        ' against MID 13, MaName 80 and MNAT 20. So the second group starts 113 bytes after the
        ' first, at 368 against 255.
        Dim Fields As DataField_MOI_Block2_v0003() = New DataField_MOI_Block2_v0003() _
        {DataField_MOI_Block2_v0003.HID _
        , DataField_MOI_Block2_v0003.Address _
        , DataField_MOI_Block2_v0003.RDescHouse _
        , DataField_MOI_Block2_v0003.NAT _
        , DataField_MOI_Block2_v0003.Religion _
        , DataField_MOI_Block2_v0003.FID _
        , DataField_MOI_Block2_v0003.FaName _
        , DataField_MOI_Block2_v0003.FNAT _
        , DataField_MOI_Block2_v0003.MID _
        , DataField_MOI_Block2_v0003.MaName _
        , DataField_MOI_Block2_v0003.MNAT _
        , DataField_MOI_Block2_v0003.MoveInDate _
        , DataField_MOI_Block2_v0003.MOI_Block2_v0003_Sign _
        , DataField_MOI_Block2_v0003.MOI_v0003_Update}

        ' Fields are contiguous from 4: HID 4 + 11 = 15, Address 15 + 160 = 175. The last
        ' field starts at 745 and ends at 745 + 8 = 753.
        Dim Offset As UInteger() = New UInteger() _
        {4, 15, 175, 215, 235, 255, 268, 348, 368, 381, 461, 481, 489, 745}

        ' The 256-byte sign at index 12 is second to last here, and an 8-byte update field follows
        ' it. Applet_1_MOI Block_1 instead ends with its sign.
        Dim Length As UInteger() = New UInteger() _
        {11, 160, 40, 20, 20, 13, 80, 20, 13, 80, 20, 8, 256, 8}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_1_MOI, BlockIDType.Block_2, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))

    End Sub
#End Region

#Region "MOI.Applet_2 layout"
    ''' <summary>
    ''' Applet_2_MOI2 is in _Applets only when private data is included, yet SetDataLayout calls
    ''' this method for any matching request.
    ''' </summary>
    Private Sub Append_MOI2_Block1_v0003()
        ' Eleven fields. BornPlace and BornMoveIn both take 150 bytes, and each is followed by an
        ' 8-byte date: BornDate at 154 and BornMoveInDate at 312.
        Dim Fields As DataField_MOI2_Block1_v0003() = New DataField_MOI2_Block1_v0003() _
        {DataField_MOI2_Block1_v0003.BornPlace _
        , DataField_MOI2_Block1_v0003.BornDate _
        , DataField_MOI2_Block1_v0003.BornMoveIn _
        , DataField_MOI2_Block1_v0003.BornMoveInDate _
        , DataField_MOI2_Block1_v0003.BornInfPID _
        , DataField_MOI2_Block1_v0003.BornInfName _
        , DataField_MOI2_Block1_v0003.BornInfRelation _
        , DataField_MOI2_Block1_v0003.BornRCodeDesc _
        , DataField_MOI2_Block1_v0003.BornOfficer _
        , DataField_MOI2_Block1_v0003.MOI2_Block1_v0003_Sign _
        , DataField_MOI2_Block1_v0003.MOI2_Update}

        ' Contiguous from 4: BornPlace 4 + 150 = 154, BornDate 154 + 8 = 162. The block ends
        ' at 819 + 8 = 827.
        Dim Offset As UInteger() = New UInteger() _
        {4, 154, 162, 312, 320, 333, 413, 443, 483, 563, 819}

        ' The 256-byte sign at index 9 spans 563 to 819. The 8-byte MOI2_Update after it starts at
        ' 819.
        Dim Length As UInteger() = New UInteger() _
        {150, 8, 150, 8, 13, 80, 30, 40, 80, 256, 8}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_2_MOI2, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))

    End Sub
#End Region

#Region "MOI.Applet_3 layout"
    Private Sub Append_MOI3_Block1_v0003()
        ' Ten fields: two groups of four, one for first-name changes and one for last-name
        ' changes, then the sign and the update field.
        Dim Fields As DataField_MOI3_Block1_v0003() = New DataField_MOI3_Block1_v0003() _
        {DataField_MOI3_Block1_v0003.ChangeFNameNo _
        , DataField_MOI3_Block1_v0003.ChangeFNameRCodeDesc _
        , DataField_MOI3_Block1_v0003.ChangeFNameDate _
        , DataField_MOI3_Block1_v0003.ChangeFName _
        , DataField_MOI3_Block1_v0003.ChangeLNameNo _
        , DataField_MOI3_Block1_v0003.ChangeLNameRCodeDesc _
        , DataField_MOI3_Block1_v0003.ChangeLNameDate _
        , DataField_MOI3_Block1_v0003.ChangeLName _
        , DataField_MOI3_Block1_v0003.MOI3_Block1_v0003_Sign _
        , DataField_MOI3_Block1_v0003.MOI3_Update}

        ' The first-name and last-name change groups share the same sizes (11, 40, 8, 60), so
        ' the second group starts at 4 + 119 = 123. The block ends at 498 + 8 = 506.
        Dim Offset As UInteger() = New UInteger() _
        {4, 15, 55, 63, 123, 134, 174, 182, 242, 498}

        ' For i from 0 to 3, entries i and i + 4 have equal lengths. Changing a length in the
        ' first group moves every ChangeLName offset; changing one in the second group moves only
        ' the sign and update offsets.
        Dim Length As UInteger() = New UInteger() _
        {11, 40, 8, 60, 11, 40, 8, 60, 256, 8}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_3_MOI3, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub
#End Region

#Region "MOI.Applet_4 layout"
    Private Sub Append_MOI4_Block1_v0003()
        ' Ten fields: a 13-byte CoPID and an 80-byte CoName, then a marriage group and a divorce
        ' group (date, No, RCodeDesc), then the sign and the update field.
        Dim Fields As DataField_MOI4_Block1_v0003() = New DataField_MOI4_Block1_v0003() _
        {DataField_MOI4_Block1_v0003.CoPID _
        , DataField_MOI4_Block1_v0003.CoName _
        , DataField_MOI4_Block1_v0003.MarryDate _
        , DataField_MOI4_Block1_v0003.MarryNo _
        , DataField_MOI4_Block1_v0003.MarryRCodeDesc _
        , DataField_MOI4_Block1_v0003.DivorceDate _
        , DataField_MOI4_Block1_v0003.DivorceNo _
        , DataField_MOI4_Block1_v0003.DivorceRCodeDesc _
        , DataField_MOI4_Block1_v0003.MOI4_Block1_v0003_Sign _
        , DataField_MOI4_Block1_v0003.MOI4_Update}

        ' Contiguous from 4. The marriage and divorce groups share the sizes 8, 15, 50:
        ' MarryDate 97, DivorceDate 170. The block ends at 499 + 8 = 507.
        Dim Offset As UInteger() = New UInteger() _
        {4, 17, 97, 105, 120, 170, 178, 193, 243, 499}

        ' The lengths sum to 503. Added to the start offset 4, that gives the block end of 507,
        ' which confirms that no gaps appear in this layout.
        Dim Length As UInteger() = New UInteger() _
        {13, 80, 8, 15, 50, 8, 15, 50, 256, 8}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_4_MOI4, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub
#End Region

#Region "Pvt.WVOT layout"
    Private Sub Append_WVOT_Block1_v0002()
        ' Ten fields, with no 256-byte sign entry, unlike the MOI blocks. WVOT_Update sits in the
        ' middle, at index 4.
        Dim Fields As DataField_WVOT_Block1_v0002() = New DataField_WVOT_Block1_v0002() _
        {DataField_WVOT_Block1_v0002.WVOT_Level _
        , DataField_WVOT_Block1_v0002.WVOT_No _
        , DataField_WVOT_Block1_v0002.WVOT_JoinWar _
        , DataField_WVOT_Block1_v0002.WVOT_Medal _
        , DataField_WVOT_Block1_v0002.WVOT_Update _
        , DataField_WVOT_Block1_v0002.WVOT_Army _
        , DataField_WVOT_Block1_v0002.WVOT_Salary _
        , DataField_WVOT_Block1_v0002.WVOT_Deform _
        , DataField_WVOT_Block1_v0002.WVOT_PensionNormal _
        , DataField_WVOT_Block1_v0002.WVOT_PensionSpecial}

        ' Unlike the other blocks, this layout starts at offset 0. It is not contiguous
        ' throughout: WVOT_Update ends at 13 + 8 = 21 but WVOT_Army starts at 25. Offsets here
        ' cannot be derived by summing lengths.
        Dim Offset As UInteger() = New UInteger() _
        {0, 2, 9, 11, 13, 25, 27, 28, 29, 30}

        ' The lengths add up to 27, yet the last field ends at 30 + 1 = 31. The 4-byte difference
        ' is the space between WVOT_Update and WVOT_Army.
        Dim Length As UInteger() = New UInteger() _
        {2, 7, 2, 2, 8, 2, 1, 1, 1, 1}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_5_WVOT, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub
#End Region

#Region "NHSO.Pvt.Applet_1 laveer"
    Private Sub Append_NHSO_Block1_v0002()
        ' Eighteen fields, with no sign entry. NHSO_Update sits at index 7, in the middle of the
        ' list rather than at its end.
        Dim Fields As DataField_NHSO_Block1_v0002() = New DataField_NHSO_Block1_v0002() _
        {DataField_NHSO_Block1_v0002.NHSO_Privilege _
        , DataField_NHSO_Block1_v0002.NHSO_SubPrivilege _
        , DataField_NHSO_Block1_v0002.NHSO_Hospital1 _
        , DataField_NHSO_Block1_v0002.NHSO_Hospital2 _
        , DataField_NHSO_Block1_v0002.NHSO_Pay _
        , DataField_NHSO_Block1_v0002.NHSO_IssueDate _
        , DataField_NHSO_Block1_v0002.NHSO_ExpireDate _
        , DataField_NHSO_Block1_v0002.NHSO_Update _
        , DataField_NHSO_Block1_v0002.NHSO_Change _
        , DataField_NHSO_Block1_v0002.NHSO_CardID _
        , DataField_NHSO_Block1_v0002.NHSO_CCCode _
        , DataField_NHSO_Block1_v0002.NHSO_CCDesc _
        , DataField_NHSO_Block1_v0002.NHSO_MainINSCLCode _
        , DataField_NHSO_Block1_v0002.NHSO_SubINSCLCode _
        , DataField_NHSO_Block1_v0002.NHSO_HMainCode _
        , DataField_NHSO_Block1_v0002.NHSO_HSubCode _
        , DataField_NHSO_Block1_v0002.NHSO_HMainOPCode _
        , DataField_NHSO_Block1_v0002.NHSO_HMainOPDesc}

        ' Contiguous from 4: NHSO_Privilege 4 + 60 = 64, NHSO_Pay 324 + 1 = 325. The block
        ' ends at 421 + 80 = 501.
        Dim Offset As UInteger() = New UInteger() _
        {4, 64, 164, 244, 324, 325, 333, 341, 349, 350, 365, 369, 389, 392, 394, 403, 412, 421}

        ' As a check for an entry in the middle, NHSO_CardID at index 9 starts at 350 and takes 15
        ' bytes, so NHSO_CCCode starts at 365. The last entry, NHSO_HMainOPDesc, is 80 bytes, the
        ' same as the two hospital entries.
        Dim Length As UInteger() = New UInteger() _
        {60, 100, 80, 80, 1, 8, 8, 8, 1, 15, 4, 20, 3, 2, 9, 9, 9, 80}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_6_NHSO, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub
#End Region

#Region "Pvt.MOA layout"
    Private Sub Append_MOA_Block1_v0002()
        ' 84 fields in all: 9 header entries, 60 Activity1 entries (ten groups of six) and 15
        ' Activity2 entries (five groups of three). The Activity2 groups have no Date, Zone or
        ' Certificate members.
        Dim Fields As DataField_MOA_Block1_v0002() = New DataField_MOA_Block1_v0002() _
        {DataField_MOA_Block1_v0002.MOA_Status _
        , DataField_MOA_Block1_v0002.MOA_ID _
        , DataField_MOA_Block1_v0002.MOA_Place _
        , DataField_MOA_Block1_v0002.MOA_Update _
        , DataField_MOA_Block1_v0002.MOA_Occu1 _
        , DataField_MOA_Block1_v0002.MOA_Occu2 _
        , DataField_MOA_Block1_v0002.MOA_AreaSize _
        , DataField_MOA_Block1_v0002.MOA_AreaSizeRent _
        , DataField_MOA_Block1_v0002.MOA_AreaSizeOther _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Code1 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Area1 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Unit1 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Date1 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Zone1 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Certificate1 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Code2 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Area2 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Unit2 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Date2 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Zone2 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Certificate2 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Code3 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Area3 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Unit3 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Date3 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Zone3 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Certificate3 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Code4 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Area4 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Unit4 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Date4 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Zone4 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Certificate4 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Code5 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Area5 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Unit5 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Date5 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Zone5 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Certificate5 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Code6 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Area6 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Unit6 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Date6 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Zone6 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Certificate6 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Code7 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Area7 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Unit7 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Date7 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Zone7 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Certificate7 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Code8 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Area8 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Unit8 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Date8 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Zone8 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Certificate8 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Code9 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Area9 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Unit9 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Date9 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Zone9 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Certificate9 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Code10 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Area10 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Unit10 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Date10 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Zone10 _
        , DataField_MOA_Block1_v0002.MOA_Activity1_Certificate10 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Code1 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Area1 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Unit1 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Code2 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Area2 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Unit2 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Code3 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Area3 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Unit3 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Code4 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Area4 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Unit4 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Code5 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Area5 _
        , DataField_MOA_Block1_v0002.MOA_Activity2_Unit5}

        ' The nine header fields fill 4 to 55. Then come ten Activity1 groups of 40 bytes each
        ' (8 + 8 + 2 + 8 + 1 + 13), so group n starts at 55 + (n - 1) * 40, for example Code3
        ' at 135. Five Activity2 groups of 18 bytes each (8 + 8 + 2) follow from 455, and the
        ' block ends at 543 + 2 = 545.
        Dim Offset As UInteger() = New UInteger() _
        {4, 5, 17, 21, 29, 30, 31, 39, 47, 55, 63, 71, 73, 81, 82, 95, 103, 111, 113, 121, 122, _
         135, 143, 151, 153, 161, 162, 175, 183, 191, 193, 201, 202, 215, 223, 231, 233, 241, 242, _
         255, 263, 271, 273, 281, 282, 295, 303, 311, 313, 321, 322, 335, 343, 351, 353, 361, 362, _
         375, 383, 391, 393, 401, 402, 415, 423, 431, 433, 441, 442, 455, 463, 471, 473, 481, 489, _
         491, 499, 507, 509, 517, 525, 527, 535, 543}

        ' The wrapped rows do not line up with the repeating groups. Count by index against
        ' Fields, not by row, when editing: this array holds 84 entries, as do Fields and
        ' Offset.
        Dim Length As UInteger() = New UInteger() _
        {1, 12, 4, 8, 1, 1, 8, 8, 8, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, _
         8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, _
         8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 1, 13, _
         8, 8, 2, 8, 1, 13, 8, 8, 2, 8, 8, 2, 8, 8, 2, 8, 8, 2, 8, 8, 2}

        ' As an index check, MOA_Activity2_Code1 is index 69 and starts at 455.
        ' MOA_Activity1_Code10 is index 63 at 415, and the last entry, MOA_Activity2_Unit5, is
        ' index 83 at 543.
        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_7_MOA, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub
#End Region

#Region "Pvt.MOD layout"
    Private Sub Append_MOD_Block1_v0001()
        ' Thirty-one fields. The last five, MOD_Reserve1Date through MOD_Update, are 8 bytes each
        ' and run from 490 to 530 in steps of 8.
        Dim Fields As DataField_MOD_Block1_v0001() = New DataField_MOD_Block1_v0001() _
        {DataField_MOD_Block1_v0001.MOD_PID _
        , DataField_MOD_Block1_v0001.MOD_RegisDate _
        , DataField_MOD_Block1_v0001.MOD_AddrHNo _
        , DataField_MOD_Block1_v0001.MOD_AddrTT _
        , DataField_MOD_Block1_v0001.MOD_AddrAA _
        , DataField_MOD_Block1_v0001.MOD_AddrCC _
        , DataField_MOD_Block1_v0001.MOD_SelectYear _
        , DataField_MOD_Block1_v0001.MOD_SelectType _
        , DataField_MOD_Block1_v0001.MOD_SelectResult _
        , DataField_MOD_Block1_v0001.MOD_StdID _
        , DataField_MOD_Block1_v0001.MOD_StdLv _
        , DataField_MOD_Block1_v0001.MOD_StdYear _
        , DataField_MOD_Block1_v0001.MOD_StdDocNo _
        , DataField_MOD_Block1_v0001.MOD_StdDocNoDate _
        , DataField_MOD_Block1_v0001.MOD_InGroupDate _
        , DataField_MOD_Block1_v0001.MOD_Department _
        , DataField_MOD_Block1_v0001.MOD_Rank _
        , DataField_MOD_Block1_v0001.MOD_Logo _
        , DataField_MOD_Block1_v0001.MOD_Group _
        , DataField_MOD_Block1_v0001.MOD_Unit2_3 _
        , DataField_MOD_Block1_v0001.MOD_Unit5 _
        , DataField_MOD_Block1_v0001.MOD_CallDate _
        , DataField_MOD_Block1_v0001.MOD_CallResult _
        , DataField_MOD_Block1_v0001.MOD_BodyChkDate _
        , DataField_MOD_Block1_v0001.MOD_BodyChkResult _
        , DataField_MOD_Block1_v0001.MOD_ReserveType _
        , DataField_MOD_Block1_v0001.MOD_Reserve1Date _
        , DataField_MOD_Block1_v0001.MOD_Reserve2Date _
        , DataField_MOD_Block1_v0001.MOD_Reserve3Date _
        , DataField_MOD_Block1_v0001.MOD_RetireDate _
        , DataField_MOD_Block1_v0001.MOD_Update}

        ' Contiguous from 4: MOD_PID 4 + 13 = 17, MOD_SelectYear 145 + 4 = 149. The block ends
        ' at 522 + 8 = 530.
        Dim Offset As UInteger() = New UInteger() _
        {4, 17, 25, 55, 85, 115, 145, 149, 150, 180, 190, 191, 195, 215, 223, 231, 246, 261, 274, _
         284, 334, 384, 392, 422, 430, 460, 490, 498, 506, 514, 522}

        ' The four address entries, MOD_AddrHNo to MOD_AddrCC, are 30 bytes each, at 25, 55, 85
        ' and 115. MOD_Unit2_3 and MOD_Unit5 are 50 bytes each, at 284 and 334.
        Dim Length As UInteger() = New UInteger() _
        {13, 8, 30, 30, 30, 30, 4, 1, 30, 10, 1, 4, 20, 8, 8, 15, 15, 13, 10, 50, 50, 8, 30, 8, 30, 30, 8, 8, 8, 8, 8}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_8_MOD, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub
#End Region

#Region "NEP.Applet_9 Layout"
    Private Sub Append_NEP_Block1_v0001()
        ' Twenty fields. The six pairs NEP_DT1 to NEP_DT6, each a code followed by its Desc, sit
        ' between NEP_Transdate and NEP_GuardianPID.
        Dim Fields As DataField_NEP_Block1_v0001() = New DataField_NEP_Block1_v0001() _
        {DataField_NEP_Block1_v0001.NEP_DisabilityStatus _
        , DataField_NEP_Block1_v0001.NEP_RegdateNEP _
        , DataField_NEP_Block1_v0001.NEP_RegdateNHSO _
        , DataField_NEP_Block1_v0001.NEP_RegdateSSI _
        , DataField_NEP_Block1_v0001.NEP_Transdate _
        , DataField_NEP_Block1_v0001.NEP_DT1 _
        , DataField_NEP_Block1_v0001.NEP_DT1Desc _
        , DataField_NEP_Block1_v0001.NEP_DT2 _
        , DataField_NEP_Block1_v0001.NEP_DT2Desc _
        , DataField_NEP_Block1_v0001.NEP_DT3 _
        , DataField_NEP_Block1_v0001.NEP_DT3Desc _
        , DataField_NEP_Block1_v0001.NEP_DT4 _
        , DataField_NEP_Block1_v0001.NEP_DT4Desc _
        , DataField_NEP_Block1_v0001.NEP_DT5 _
        , DataField_NEP_Block1_v0001.NEP_DT5Desc _
        , DataField_NEP_Block1_v0001.NEP_DT6 _
        , DataField_NEP_Block1_v0001.NEP_DT6Desc _
        , DataField_NEP_Block1_v0001.NEP_GuardianPID _
        , DataField_NEP_Block1_v0001.NEP_GuardianRelation _
        , DataField_NEP_Block1_v0001.NEP_BDStatus}

        ' Contiguous from 4. Each NEP_DTn code is 1 byte, and each description has its own
        ' length (11, 25, 27, 29, 8, 11). The block ends at 192 + 1 = 193.
        Dim Offset As UInteger() = New UInteger() _
        {4, 5, 13, 21, 29, 37, 38, 49, 50, 75, 76, 103, 104, 133, 134, 142, 143, 154, _
         167, 192}

        ' The lengths sum to 189, so with the start at 4 the block ends at 193. Version 2 places
        ' its added NEP_DT7 at that same offset.
        Dim Length As UInteger() = New UInteger() _
        {1, 8, 8, 8, 8, 1, 11, 1, 25, 1, 27, 1, 29, 1, 8, 1, 11, 13, 25, 1}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_9_NEP, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub

    Private Sub Append_NEP_Block1_v0002()
        ' Twenty-two fields. The first 20 are the version 1 list in the same order. NEP_DT7 and
        ' NEP_DT7Desc come after NEP_BDStatus, not after NEP_DT6Desc, so no earlier offset moves.
        Dim Fields As DataField_NEP_Block1_v0002() = New DataField_NEP_Block1_v0002() _
        {DataField_NEP_Block1_v0002.NEP_DisabilityStatus _
        , DataField_NEP_Block1_v0002.NEP_RegdateNEP _
        , DataField_NEP_Block1_v0002.NEP_RegdateNHSO _
        , DataField_NEP_Block1_v0002.NEP_RegdateSSI _
        , DataField_NEP_Block1_v0002.NEP_Transdate _
        , DataField_NEP_Block1_v0002.NEP_DT1 _
        , DataField_NEP_Block1_v0002.NEP_DT1Desc _
        , DataField_NEP_Block1_v0002.NEP_DT2 _
        , DataField_NEP_Block1_v0002.NEP_DT2Desc _
        , DataField_NEP_Block1_v0002.NEP_DT3 _
        , DataField_NEP_Block1_v0002.NEP_DT3Desc _
        , DataField_NEP_Block1_v0002.NEP_DT4 _
        , DataField_NEP_Block1_v0002.NEP_DT4Desc _
        , DataField_NEP_Block1_v0002.NEP_DT5 _
        , DataField_NEP_Block1_v0002.NEP_DT5Desc _
        , DataField_NEP_Block1_v0002.NEP_DT6 _
        , DataField_NEP_Block1_v0002.NEP_DT6Desc _
        , DataField_NEP_Block1_v0002.NEP_GuardianPID _
        , DataField_NEP_Block1_v0002.NEP_GuardianRelation _
        , DataField_NEP_Block1_v0002.NEP_BDStatus _
        , DataField_NEP_Block1_v0002.NEP_DT7 _
        , DataField_NEP_Block1_v0002.NEP_DT7Desc}

        ' Version 2 keeps the 20 fields of version 1 at the same positions. It adds NEP_DT7 at
        ' 193 (1 byte) and NEP_DT7Desc at 194 (8 bytes), so the block ends at 202.
        Dim Offset As UInteger() = New UInteger() _
        {4, 5, 13, 21, 29, 37, 38, 49, 50, 75, 76, 103, 104, 133, 134, 142, 143, 154, _
         167, 192, 193, 194}

        ' Only the last two lengths, 1 and 8, are new. The first 20 match version 1 entry for
        ' entry.
        Dim Length As UInteger() = New UInteger() _
        {1, 8, 8, 8, 8, 1, 11, 1, 25, 1, 27, 1, 29, 1, 8, 1, 11, 13, 25, 1, 1, 8}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_9_NEP, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub
#End Region

#Region "Pvt.MOE layout"
    Private Sub Append_MOE_Block1_v0001()
        ' Forty-one fields: ten groups of Degree, Faculty, Major and GradDate, then one
        ' MOE_Update.
        Dim Fields As DataField_MOE_Block1_v0001() = New DataField_MOE_Block1_v0001() _
        {DataField_MOE_Block1_v0001.MOE_Degree1 _
        , DataField_MOE_Block1_v0001.MOE_Faculty1 _
        , DataField_MOE_Block1_v0001.MOE_Major1 _
        , DataField_MOE_Block1_v0001.MOE_GradDate1 _
        , DataField_MOE_Block1_v0001.MOE_Degree2 _
        , DataField_MOE_Block1_v0001.MOE_Faculty2 _
        , DataField_MOE_Block1_v0001.MOE_Major2 _
        , DataField_MOE_Block1_v0001.MOE_GradDate2 _
        , DataField_MOE_Block1_v0001.MOE_Degree3 _
        , DataField_MOE_Block1_v0001.MOE_Faculty3 _
        , DataField_MOE_Block1_v0001.MOE_Major3 _
        , DataField_MOE_Block1_v0001.MOE_GradDate3 _
        , DataField_MOE_Block1_v0001.MOE_Degree4 _
        , DataField_MOE_Block1_v0001.MOE_Faculty4 _
        , DataField_MOE_Block1_v0001.MOE_Major4 _
        , DataField_MOE_Block1_v0001.MOE_GradDate4 _
        , DataField_MOE_Block1_v0001.MOE_Degree5 _
        , DataField_MOE_Block1_v0001.MOE_Faculty5 _
        , DataField_MOE_Block1_v0001.MOE_Major5 _
        , DataField_MOE_Block1_v0001.MOE_GradDate5 _
        , DataField_MOE_Block1_v0001.MOE_Degree6 _
        , DataField_MOE_Block1_v0001.MOE_Faculty6 _
        , DataField_MOE_Block1_v0001.MOE_Major6 _
        , DataField_MOE_Block1_v0001.MOE_GradDate6 _
        , DataField_MOE_Block1_v0001.MOE_Degree7 _
        , DataField_MOE_Block1_v0001.MOE_Faculty7 _
        , DataField_MOE_Block1_v0001.MOE_Major7 _
        , DataField_MOE_Block1_v0001.MOE_GradDate7 _
        , DataField_MOE_Block1_v0001.MOE_Degree8 _
        , DataField_MOE_Block1_v0001.MOE_Faculty8 _
        , DataField_MOE_Block1_v0001.MOE_Major8 _
        , DataField_MOE_Block1_v0001.MOE_GradDate8 _
        , DataField_MOE_Block1_v0001.MOE_Degree9 _
        , DataField_MOE_Block1_v0001.MOE_Faculty9 _
        , DataField_MOE_Block1_v0001.MOE_Major9 _
        , DataField_MOE_Block1_v0001.MOE_GradDate9 _
        , DataField_MOE_Block1_v0001.MOE_Degree10 _
        , DataField_MOE_Block1_v0001.MOE_Faculty10 _
        , DataField_MOE_Block1_v0001.MOE_Major10 _
        , DataField_MOE_Block1_v0001.MOE_GradDate10 _
        , DataField_MOE_Block1_v0001.MOE_Update}

        ' Ten groups of 113 bytes each (17 + 8 + 80 + 8). DegreeN starts at 4 + (N - 1) * 113,
        ' for example Degree3 at 230. MOE_Update sits at 4 + 10 * 113 = 1134.
        Dim Offset As UInteger() = New UInteger() _
        {4, 21, 29, 109, 117, 134, 142, 222, 230, 247, 255, 335, 343, 360, 368, 448, 456, 473, _
         481, 561, 569, 586, 594, 674, 682, 699, 707, 787, 795, 812, 820, 900, 908, 925, 933, 1013, _
         1021, 1038, 1046, 1126, 1134}

        ' The pattern 17, 8, 80, 8 repeats ten times, and the final 8 belongs to MOE_Update. The
        ' block ends at 1134 + 8 = 1142.
        Dim Length As UInteger() = New UInteger() _
        {17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, _
         8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 17, 8, 80, 8, 8}


        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_10_MOE, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub

    Private Sub Append_MOE_Block1_v0002()
        ' Forty-nine fields: eight groups of six, with MOE_GPA and MOE_Graduate between Major and
        ' GradDate, then MOE_Update. Version 2 has two fewer groups than version 1, and its Major
        ' takes 50 bytes instead of 80.
        Dim Fields As DataField_MOE_Block1_v0002() = New DataField_MOE_Block1_v0002() _
        {DataField_MOE_Block1_v0002.MOE_Degree1 _
        , DataField_MOE_Block1_v0002.MOE_Faculty1 _
        , DataField_MOE_Block1_v0002.MOE_Major1 _
        , DataField_MOE_Block1_v0002.MOE_GPA1 _
        , DataField_MOE_Block1_v0002.MOE_Graduate1 _
        , DataField_MOE_Block1_v0002.MOE_GradDate1 _
        , DataField_MOE_Block1_v0002.MOE_Degree2 _
        , DataField_MOE_Block1_v0002.MOE_Faculty2 _
        , DataField_MOE_Block1_v0002.MOE_Major2 _
        , DataField_MOE_Block1_v0002.MOE_GPA2 _
        , DataField_MOE_Block1_v0002.MOE_Graduate2 _
        , DataField_MOE_Block1_v0002.MOE_GradDate2 _
        , DataField_MOE_Block1_v0002.MOE_Degree3 _
        , DataField_MOE_Block1_v0002.MOE_Faculty3 _
        , DataField_MOE_Block1_v0002.MOE_Major3 _
        , DataField_MOE_Block1_v0002.MOE_GPA3 _
        , DataField_MOE_Block1_v0002.MOE_Graduate3 _
        , DataField_MOE_Block1_v0002.MOE_GradDate3 _
        , DataField_MOE_Block1_v0002.MOE_Degree4 _
        , DataField_MOE_Block1_v0002.MOE_Faculty4 _
        , DataField_MOE_Block1_v0002.MOE_Major4 _
        , DataField_MOE_Block1_v0002.MOE_GPA4 _
        , DataField_MOE_Block1_v0002.MOE_Graduate4 _
        , DataField_MOE_Block1_v0002.MOE_GradDate4 _
        , DataField_MOE_Block1_v0002.MOE_Degree5 _
        , DataField_MOE_Block1_v0002.MOE_Faculty5 _
        , DataField_MOE_Block1_v0002.MOE_Major5 _
        , DataField_MOE_Block1_v0002.MOE_GPA5 _
        , DataField_MOE_Block1_v0002.MOE_Graduate5 _
        , DataField_MOE_Block1_v0002.MOE_GradDate5 _
        , DataField_MOE_Block1_v0002.MOE_Degree6 _
        , DataField_MOE_Block1_v0002.MOE_Faculty6 _
        , DataField_MOE_Block1_v0002.MOE_Major6 _
        , DataField_MOE_Block1_v0002.MOE_GPA6 _
        , DataField_MOE_Block1_v0002.MOE_Graduate6 _
        , DataField_MOE_Block1_v0002.MOE_GradDate6 _
        , DataField_MOE_Block1_v0002.MOE_Degree7 _
        , DataField_MOE_Block1_v0002.MOE_Faculty7 _
        , DataField_MOE_Block1_v0002.MOE_Major7 _
        , DataField_MOE_Block1_v0002.MOE_GPA7 _
        , DataField_MOE_Block1_v0002.MOE_Graduate7 _
        , DataField_MOE_Block1_v0002.MOE_GradDate7 _
        , DataField_MOE_Block1_v0002.MOE_Degree8 _
        , DataField_MOE_Block1_v0002.MOE_Faculty8 _
        , DataField_MOE_Block1_v0002.MOE_Major8 _
        , DataField_MOE_Block1_v0002.MOE_GPA8 _
        , DataField_MOE_Block1_v0002.MOE_Graduate8 _
        , DataField_MOE_Block1_v0002.MOE_GradDate8 _
        , DataField_MOE_Block1_v0002.MOE_Update}

        ' Version 2 has eight groups of 137 bytes each (17 + 8 + 50 + 4 + 50 + 8), so DegreeN
        ' starts at 4 + (N - 1) * 137, for example Degree2 at 141. MOE_Update sits at 4 + 8 *
        ' 137 = 1100.
        Dim Offset As UInteger() = New UInteger() _
        {4, 21, 29, 79, 83, 133, 141, 158, 166, 216, 220, 270, 278, 295, 303, 353, 357, 407, 415, 432, 440, 490, 494, 544, 552, 569, 577, 627, 631, 681, 689, 706, 714, 764, 768, 818, 826, 843, 851, 901, 905, 955, 963, 980, 988, 1038, 1042, 1092, 1100}

        ' The pattern 17, 8, 50, 4, 50, 8 repeats eight times, and the final 8 belongs to
        ' MOE_Update. The block ends at 1100 + 8 = 1108, which is 34 bytes before version 1's end
        ' of 1142.
        Dim Length As UInteger() = New UInteger() _
        {17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 17, 8, 50, 4, 50, 8, 8}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_10_MOE, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub
#End Region

#Region "Pvt.MOI5"
    ''' <summary>
    ''' With three fields this is the smallest layout in this class. Applet_11_MOI5 is listed in
    ''' both the public and the private applet sets.
    ''' </summary>
    Private Sub Append_MOI5_Block1_v0001()
        Dim Fields As DataField_MOI5_Block1_v0001() = New DataField_MOI5_Block1_v0001() _
        {DataField_MOI5_Block1_v0001.HID_Public _
        , DataField_MOI5_Block1_v0001.Address_Public _
        , DataField_MOI5_Block1_v0001.MOI5_Update}

        ' HID_Public and Address_Public use the same offsets and lengths as HID and Address in
        ' Applet_1_MOI Block_2 (4/11 and 15/160). The block ends at 175 + 8 = 183.
        Dim Offset As UInteger() = New UInteger() _
        {4, 15, 175}

        ' The lengths sum to 179, and 4 + 179 = 183 matches the end stated above, so no gaps
        ' appear in this layout.
        Dim Length As UInteger() = New UInteger() _
        {11, 160, 8}

        _DataDic.Append(New List(Of UInteger)(Fields), AppletIDType.Applet_11_MOI5, BlockIDType.Block_1, New List(Of UInteger)(Offset), New List(Of UInteger)(Length))
    End Sub
#End Region

End Class
