''' <summary>
''' This is the layout for Type_7_JTOP20IDv2. Construction builds the lists of applets, blocks per
''' applet and versions per block. Each SetDataLayout call then appends one block version's field
''' table (field ID, offset, maximum length) to _DataDic. Public mode leaves out MOI2, MOI3, MOI4
''' and MOI Block_2.
''' </summary>
Public Class CardJTOP20IDv2
    Inherits BaseCard

    ''' <summary>
    ''' Holds Type_7_JTOP20IDv2, the one card type the constructor accepts for _TypeOfCard. A Const
    ''' declared in a class with no access modifier is Private in VB, so only code in this class can
    ''' read it. Its value is fixed at compile time.
    ''' </summary>
    Const CARD_TYPE As TypeOfCardType = TypeOfCardType.Type_7_JTOP20IDv2

    ''' <summary>
    ''' This gives a public-only layout, the same as passing False for blnIncludePrivate.
    ''' </summary>
    Public Sub New(intCardType As Integer)
        ' The Me.New call keeps one construction path: the type check, the _IncludePrivate
        ' assignment and all list building run only in the two-argument constructor. VB requires a
        ' Me.New call to be the first statement, which is why nothing else comes before it.
        ' intCardType is passed on unchanged.
        Me.New(intCardType, False)
    End Sub

    ''' <summary>
    ''' With blnIncludePrivate True, MOI2, MOI3, MOI4 and MOI Block_2 join the lists. The
    ''' constructor throws unless the card type is Type_7_JTOP20IDv2.
    ''' </summary>
    Public Sub New(intCardType As Integer, blnIncludePrivate As Boolean)
        ' VB requires a chained base constructor call to be the first statement, so nothing in
        ' this class can run before it, and the type check has to come after. intCardType is
        ' handed over unchanged. Within this class, the check below is the only thing that limits
        ' which card types construction accepts.
        MyBase.New(intCardType)
        ' _TypeOfCard is compared only after MyBase.New(intCardType) has run. Any type other than
        ' Type_7_JTOP20IDv2 ends construction here, before any applet, block or version list is
        ' built.
        If (_TypeOfCard <> TypeOfCardType.Type_7_JTOP20IDv2) Then Throw New Exception("Card Type ไม่ถูกต้อง")
        ' This must be set before GetAppletList and the GetBlockListInApplet calls below, because
        ' both choose their public or private array from _IncludePrivate. If this line moved after
        ' them, they would read whatever value the field held before.
        _IncludePrivate = blnIncludePrivate
        ' This fills _Applets in the order of the chosen array; the loop below walks that same
        ' order.
        Me.GetAppletList()
        ' _Blocks and _BlockVersions each get one entry per applet, keyed by applet. Neither array
        ' in GetAppletList repeats an applet, so each key is added once.
        For Each applet In _Applets
            ' MOI2, MOI3 and MOI4 reach this only in private mode, where each gets Block_1.
            _Blocks.Add(applet, Me.GetBlockListInApplet(applet))
            ' A new dictionary is made for each applet. If one dictionary were declared outside
            ' the loop, every applet would share it, and the second applet's dic.Add of Block_1
            ' would throw ArgumentException because MOI had already added that key. After the
            ' _BlockVersions.Add below, this dictionary belongs to its applet's entry.
            Dim dic As New Dictionary(Of BlockIDType, List(Of UInt16))
            ' This walks the list just stored under the applet in _Blocks, so blocks are visited
            ' in the order GetBlockListInApplet produced them. Every applet that GetAppletList
            ' puts into _Applets gets at least Block_1 in the same mode. The body therefore runs
            ' twice only for MOI in private mode, and once in every other case.
            For Each block In _Blocks(applet)
                ' Every block that GetBlockListInApplet returns for an applet must also be a key
                ' in GetBlockVersionListInBlock's table for that applet, or this call throws.
                ' dic.Add throws ArgumentException if the same block comes back twice.
                dic.Add(block, Me.GetBlockVersionListInBlock(applet, block))
            Next block
            ' This maps each block of the applet to its versions. For MOI it gives Block_1 to {3,
            ' 4} and, in private mode only, Block_2 to {3}.
            _BlockVersions.Add(applet, dic)
        Next applet
        ' --------------------------------------------------------------------------------------------------------- <<< Need
        _DataDic = New DataFieldDic
    End Sub

    ''' <summary>
    ''' Versions are written in hex, so &amp;H3 is version 0003. Every version that
    ''' GetBlockVersionListInBlock lists needs a case here; otherwise this returns False for a
    ''' version the card is said to hold. _IncludePrivate is not read here, so a private applet's
    ''' layout is appended whenever it is asked for.
    ''' </summary>
    Public Overrides Function SetDataLayout(AppletID As AppletIDType, BlockID As BlockIDType, BlockVersion As UInt16) As Boolean
        ' Three nested Select Case levels choose the applet, then the block, then the version. VB
        ' cases never fall through, so a value with no matching case leaves its own Select and
        ' then each enclosing one, ending at the final Return False. For example, (MOI, Block_1,
        ' &H5) matches the applet and the block but no version, and (WVOT, Block_2, &H2) stops at
        ' the block level. Both return False and append nothing.
        Select Case AppletID
            ' MOI is the only applet here whose inner Select has two block cases; every other
            ' applet has one. Each innermost case makes one Append call and returns at once, so a
            ' single call appends at most one field table.
            Case AppletIDType.Applet_1_MOI
                Select Case BlockID
                    ' MOI Block_1 accepts &H3 and &H4, the same pair GetBlockVersionListInBlock
                    ' returns for it. A caller that loops over _BlockVersions(MOI)(Block_1) and
                    ' passes each entry here gets True every time.
                    Case BlockIDType.Block_1
                        ' BlockVersion is a UInt16, while the case labels are Integer hex
                        ' literals. VB widens UInt16 to Integer for the comparison, so &H3 matches
                        ' a BlockVersion of 3 without a cast.
                        Select Case BlockVersion
                            Case &H3
                                Me.Append_MOI_Block1_v0003()
                                ' Returning right after the Append keeps the call from reaching
                                ' the final Return False. Without this Return, the branch would
                                ' leave the Select blocks, append the table and still report
                                ' False.
                                Return True
                            Case &H4
                                Me.Append_MOI_Block1_v0004()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< MOI Block 1
                    Case BlockIDType.Block_2
                        ' MOI Block_2 accepts only &H3. Any other version leaves this Select, then
                        ' the MOI case, and ends at Return False.
                        Select Case BlockVersion
                            Case &H3
                                ' This appends the Block_2 table under Applet_1_MOI and Block_2,
                                ' apart from the Block_1 entries. A caller that sets both Block_1
                                ' v3 and Block_2 v3 makes two appends with the same applet but
                                ' different block IDs.
                                Me.Append_MOI_Block2_v0003()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< MOI Block 2
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< MOI
            Case AppletIDType.Applet_2_MOI2
                ' MOI2, MOI3 and MOI4 each have one block and one version, matching the shared
                ' table that GetBlockVersionListInBlock gives them. They still have separate cases
                ' here, because each one calls its own Append method with its own field enum and
                ' applet ID.
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case &H3
                                Me.Append_MOI2_Block1_v0003()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< MOI2 Block 1
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< MOI2
            Case AppletIDType.Applet_3_MOI3
                ' MOI3's table differs from MOI2's in its fields and its size: it ends at 0x1FA,
                ' MOI2's at 0x33B. Both are Block_1 version &H3, so the applet alone decides which
                ' table is appended.
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case &H3
                                Me.Append_MOI3_Block1_v0003()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< MOI3 Block 1
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< MOI3
            Case AppletIDType.Applet_4_MOI4
                ' For MOI4 only &H3 matches. (MOI4, Block_1, &H4) returns False even though MOI
                ' Block_1 has a version 4, because versions are matched per applet.
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case &H3
                                Me.Append_MOI4_Block1_v0003()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< MOI4 Block 1
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< MOI4
            Case AppletIDType.Applet_5_WVOT
                ' WVOT, NHSO and MOA use version &H2 for Block_1, the MOI family uses &H3 and up,
                ' and MOD, NEP, MOE and MOI5 start at &H1. Versions are compared within each
                ' applet's case, so equal version numbers under different applets select different
                ' tables.
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case &H2
                                Me.Append_WVOT_Block1_v0002()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< WVOT Block 1
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< WVOT
            Case AppletIDType.Applet_6_NHSO
                ' NHSO has a single layout. Only &H2 matches, so &H1 returns False here even
                ' though other applets accept &H1.
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case &H2
                                Me.Append_NHSO_Block1_v0002()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< NHSO Block 1
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< NHSO
            Case AppletIDType.Applet_7_MOA
                ' MOA Block_1 version &H2 has the most fields in this file, 84, yet its block ends
                ' at 0x221, far below MOI Block_1's 0x1727.
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case &H2
                                Me.Append_MOA_Block1_v0002()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< MOA Block 1
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< MOA
            Case AppletIDType.Applet_8_MOD
                ' MOD matches only &H1. GetBlockVersionListInBlock also gives MOD Block_1 just
                ' {&H1}, so the two methods agree for this applet.
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case &H1
                                Me.Append_MOD_Block1_v0001()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< MOD Block 1
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< MOD
            Case AppletIDType.Applet_9_NEP
                ' NEP, MOE and MOI Block_1 are the cases where two versions both match. For NEP,
                ' calling both appends two tables under the same applet and block, of 20 and then
                ' 22 entries.
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case &H1
                                Me.Append_NEP_Block1_v0001()
                                Return True
                            ' The case values &H1 and &H2 are distinct, so at most one of these
                            ' branches runs for a given BlockVersion, whatever order they are
                            ' written in.
                            Case &H2
                                Me.Append_NEP_Block1_v0002()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< NEP Block 1
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< NEP
            Case AppletIDType.Applet_10_MOE
                ' MOE's two versions differ in record count and record size. The version number
                ' therefore decides both the number of fields, 41 or 49, and where each field
                ' lies.
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case &H1
                                Me.Append_MOE_Block1_v0001()
                                Return True
                            Case &H2
                                Me.Append_MOE_Block1_v0002()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< MOE Block 1
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< MOE
            Case AppletIDType.Applet_11_MOI5
                ' MOI5 is the last applet in both arrays of GetAppletList and accepts only &H1. An
                ' AppletID with none of these eleven cases skips the whole outer Select.
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case &H1
                                Me.Append_MOI5_Block1_v0001()
                                Return True
                        End Select
                        ' --------------------------------------------------------------------------------------------------------- <<< MOI5 Block 1
                End Select
                ' --------------------------------------------------------------------------------------------------------- <<< MOI5
        End Select
        ' This is reached for any applet, block or version without a case above. In that case
        ' nothing is appended to _DataDic.
        Return False
    End Function

    ''' <summary>
    ''' This fills _Applets from one of two fixed arrays. The private array is the public one with
    ''' MOI2, MOI3 and MOI4 inserted after MOI, so applets present in both keep the same relative
    ''' order. AddRange appends, so a second call would list every applet twice.
    ''' </summary>
    Friend Overrides Sub GetAppletList()
        ' The public array holds eight applets: MOI, then Applet_5 through Applet_11. Both arrays
        ' are built on every call, even though only one is used.
        Dim applets_PUB As AppletIDType() = New AppletIDType() { _
           AppletIDType.Applet_1_MOI _
          , AppletIDType.Applet_5_WVOT _
          , AppletIDType.Applet_6_NHSO _
          , AppletIDType.Applet_7_MOA _
          , AppletIDType.Applet_8_MOD _
          , AppletIDType.Applet_9_NEP _
          , AppletIDType.Applet_10_MOE _
          , AppletIDType.Applet_11_MOI5 _
        }
        ' The private array holds all eleven applets in numeric order, from Applet_1_MOI to
        ' Applet_11_MOI5. The constructor's loop walks _Applets in this order, so _Blocks.Add and
        ' _BlockVersions.Add are called in this order too.
        Dim applets_PRIV As AppletIDType() = New AppletIDType() { _
           AppletIDType.Applet_1_MOI _
          , AppletIDType.Applet_2_MOI2 _
          , AppletIDType.Applet_3_MOI3 _
          , AppletIDType.Applet_4_MOI4 _
          , AppletIDType.Applet_5_WVOT _
          , AppletIDType.Applet_6_NHSO _
          , AppletIDType.Applet_7_MOA _
          , AppletIDType.Applet_8_MOD _
          , AppletIDType.Applet_9_NEP _
          , AppletIDType.Applet_10_MOE _
          , AppletIDType.Applet_11_MOI5 _
        }
        ' _IncludePrivate must already hold its final value; the constructor assigns it just
        ' before calling this.
        _Applets.AddRange(If(_IncludePrivate, applets_PRIV, applets_PUB))
    End Sub

    ''' <summary>
    ''' This returns a new list on every call. An unlisted applet gets an empty list, and so do
    ''' MOI2, MOI3 and MOI4 in public mode.
    ''' </summary>
    Friend Overrides Function GetBlockListInApplet(AppletID As AppletIDType) As List(Of BlockIDType)
        ' The function name serves as the return variable. Starting it as an empty list is what
        ' makes an unmatched applet return an empty list rather than Nothing.
        GetBlockListInApplet = New List(Of BlockIDType)
        ' Each case adds only its own applet's blocks. An applet with no case leaves the list
        ' empty, and the constructor would then add an empty version dictionary for it. Every
        ' applet in either array of GetAppletList has a case, so the constructor never takes that
        ' path.
        Select Case AppletID
            ' MOI's list depends on the mode: public gives {Block_1}, private gives {Block_1,
            ' Block_2}. MOI2, MOI3 and MOI4 are the other mode-dependent cases, but for them the
            ' mode only decides whether Block_1 appears at all.
            Case AppletIDType.Applet_1_MOI
                ' Both arrays are local and rebuilt on each call. AddRange copies their elements
                ' into the new list, so the list returned never shares storage with them.
                Dim blocks_PUB As BlockIDType() = New BlockIDType() _
                    {BlockIDType.Block_1 _
                    }
                ' MOI Block_2 is only in the private array; Block_1 is in both arrays.
                Dim blocks_PRIV As BlockIDType() = New BlockIDType() _
                    {BlockIDType.Block_1 _
                    ,BlockIDType.Block_2 _
                    }
                ' With _IncludePrivate False, AddRange adds one entry; with True, it adds two,
                ' Block_1 then Block_2. The constructor's inner loop walks the blocks in that
                ' order.
                GetBlockListInApplet.AddRange(If(_IncludePrivate, blocks_PRIV, blocks_PUB))
                ' --------------------------------------------------------------------------------------------------------- <<< MOI
            Case AppletIDType.Applet_2_MOI2
                ' MOI2, MOI3 and MOI4 list Block_1 only in private mode. GetAppletList also leaves
                ' these applets out of public mode.
                If _IncludePrivate Then GetBlockListInApplet.Add(BlockIDType.Block_1)
                ' --------------------------------------------------------------------------------------------------------- <<< MOI2
            Case AppletIDType.Applet_3_MOI3
                ' As for MOI2, public mode returns an empty list here. The constructor never asks
                ' for MOI3 in public mode, but a direct caller in that mode gets no blocks.
                If _IncludePrivate Then GetBlockListInApplet.Add(BlockIDType.Block_1)
                ' --------------------------------------------------------------------------------------------------------- <<< MOI3
            Case AppletIDType.Applet_4_MOI4
                ' MOI4 follows the same rule. If one of these three applets were given a second
                ' block, GetBlockVersionListInBlock's shared case for MOI2, MOI3 and MOI4 would
                ' need that key too. Otherwise the constructor's call to it would throw
                ' KeyNotFoundException.
                If _IncludePrivate Then GetBlockListInApplet.Add(BlockIDType.Block_1)
                ' --------------------------------------------------------------------------------------------------------- <<< MOI4
            Case AppletIDType.Applet_5_WVOT
                ' WVOT and every applet after it have only Block_1, in both modes.
                GetBlockListInApplet.Add(BlockIDType.Block_1)
                ' --------------------------------------------------------------------------------------------------------- <<< WVOT
            Case AppletIDType.Applet_6_NHSO
                ' The single-block cases add Block_1 directly rather than through an array, since
                ' they have no private variant to choose from.
                GetBlockListInApplet.Add(BlockIDType.Block_1)
                ' --------------------------------------------------------------------------------------------------------- <<< NHSO
            Case AppletIDType.Applet_7_MOA
                ' MOA's list is {Block_1} in both modes, so the constructor's inner loop calls
                ' GetBlockVersionListInBlock once for it and gets {&H2}.
                GetBlockListInApplet.Add(BlockIDType.Block_1)
                ' --------------------------------------------------------------------------------------------------------- <<< MOA
            Case AppletIDType.Applet_8_MOD
                ' For MOD the same single call gives {&H1}, the only version SetDataLayout accepts
                ' for MOD.
                GetBlockListInApplet.Add(BlockIDType.Block_1)
                ' --------------------------------------------------------------------------------------------------------- <<< MOD
            Case AppletIDType.Applet_9_NEP
                ' NEP also has one block, but GetBlockVersionListInBlock returns two versions for
                ' it, so _BlockVersions(NEP)(Block_1) holds two entries.
                GetBlockListInApplet.Add(BlockIDType.Block_1)
                ' --------------------------------------------------------------------------------------------------------- <<< NEP
            Case AppletIDType.Applet_10_MOE
                ' MOE is the same: one block here, two versions in GetBlockVersionListInBlock.
                GetBlockListInApplet.Add(BlockIDType.Block_1)
                ' --------------------------------------------------------------------------------------------------------- <<< MOE
            Case AppletIDType.Applet_11_MOI5
                ' MOI5 is the last case. Any AppletID past it leaves GetBlockListInApplet as the
                ' empty list set at the top.
                GetBlockListInApplet.Add(BlockIDType.Block_1)
                ' --------------------------------------------------------------------------------------------------------- <<< MOI5
        End Select
    End Function

    ''' <summary>
    ''' The versions are fixed per applet and block and do not depend on _IncludePrivate. Each list
    ''' is in ascending order, for example MOI Block_1 gives {&amp;H3, &amp;H4}. SetDataLayout has a
    ''' case for every version listed here.
    ''' </summary>
    Friend Overrides Function GetBlockVersionListInBlock(AppletID As AppletIDType, BlockID As BlockIDType) As List(Of UInt16)
        ' This holds only the blocks of the requested applet and is rebuilt on each call.
        Dim dic As New Dictionary(Of BlockIDType, UInt16())
        ' Only the requested applet's case runs. dic therefore ends with two keys for MOI, one for
        ' each other listed applet, and none for an unlisted value.
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                Dim v0003_0004 As UInt16() = New UInt16() {&H3 _
                                                         , &H4 _
                                                 }
                ' Block_2 gets its own array holding version 3 only. This matches the single &H3
                ' case that SetDataLayout has for MOI Block_2.
                Dim v0003 As UInt16() = New UInt16() {&H3}
                ' Block_1 is added before Block_2, but the lookup at the end goes by key, so the
                ' order of these two Adds does not change the result.
                dic.Add(BlockIDType.Block_1, v0003_0004)
                ' Block_2 is added whatever _IncludePrivate is. Its versions can therefore be
                ' asked for here even when GetBlockListInApplet leaves Block_2 out.
                dic.Add(BlockIDType.Block_2, v0003)
                ' --------------------------------------------------------------------------------------------------------- <<< MOI
            Case AppletIDType.Applet_2_MOI2, _
                AppletIDType.Applet_3_MOI3, _
                AppletIDType.Applet_4_MOI4
                ' MOI2, MOI3 and MOI4 share one table: Block_1, version 3 only.
                Dim v0003 As UInt16() = New UInt16() {&H3}
                ' Because the case is shared, MOI2, MOI3 and MOI4 can only change versions
                ' together. A version added here applies to all three, and SetDataLayout would
                ' then need a matching case under each applet, or it returns False for that
                ' version.
                dic.Add(BlockIDType.Block_1, v0003)
                ' --------------------------------------------------------------------------------------------------------- <<< MOI2, MOI3, MOI4
            Case AppletIDType.Applet_5_WVOT
                ' WVOT, NHSO and MOA each build their own {&H2} array on each call. No array
                ' object is shared between calls or applets, and the list returned at the end is a
                ' fresh copy in any case.
                Dim v0002 As UInt16() = New UInt16() {&H2}
                dic.Add(BlockIDType.Block_1, v0002)
                ' --------------------------------------------------------------------------------------------------------- <<< WVOT
            Case AppletIDType.Applet_6_NHSO
                Dim v0002 As UInt16() = New UInt16() {&H2}
                dic.Add(BlockIDType.Block_1, v0002)
                ' --------------------------------------------------------------------------------------------------------- <<< NHSO
            Case AppletIDType.Applet_7_MOA
                Dim v0002 As UInt16() = New UInt16() {&H2}
                dic.Add(BlockIDType.Block_1, v0002)
                ' --------------------------------------------------------------------------------------------------------- <<< MOA
            Case AppletIDType.Applet_8_MOD
                Dim v0001 As UInt16() = New UInt16() {&H1}
                dic.Add(BlockIDType.Block_1, v0001)
                ' --------------------------------------------------------------------------------------------------------- <<< MOD
            Case AppletIDType.Applet_9_NEP
                ' NEP Block_1 has versions 1 and 2; version 2 is version 1 with two fields added
                ' at the end.
                Dim v0001_0002 As UInt16() = New UInt16() {&H1 _
                                                         , &H2 _
                                                 }
                ' NEP's two versions give SetDataLayout two valid calls for this block. The
                ' version a caller passes decides whether NEP_DT7 and NEP_DT7Desc are in the
                ' appended table.
                dic.Add(BlockIDType.Block_1, v0001_0002)
                ' --------------------------------------------------------------------------------------------------------- <<< NEP
            Case AppletIDType.Applet_10_MOE
                ' MOE's array is written on one line where NEP's spans three. The contents have
                ' the same form, {&H1, &H2}.
                Dim v0001_0002 As UInt16() = New UInt16() {&H1, &H2}
                dic.Add(BlockIDType.Block_1, v0001_0002)
                ' --------------------------------------------------------------------------------------------------------- <<< MOE
            Case AppletIDType.Applet_11_MOI5
                ' MOI5 has one version and is listed in both modes, so its entry in _BlockVersions
                ' is Block_1 mapped to {&H1} whichever mode the card was built in.
                Dim v0001 As UInt16() = New UInt16() {&H1}
                dic.Add(BlockIDType.Block_1, v0001)
                ' --------------------------------------------------------------------------------------------------------- <<< MOI5
        End Select
        ' dic(BlockID) throws KeyNotFoundException when this applet has no entry for the block.
        ' That happens for Block_2 of any applet other than MOI, and for any applet not listed
        ' above, where dic stays empty. ToList returns a new list on every call, so callers cannot
        ' alter the table.
        Return dic(BlockID).ToList
    End Function

    ''' <summary>
    ''' This is the field table of MOI Block_1 version 3: 15 fields, from PID at 0x4 to
    ''' MOI_Block1_v0003_Sign ending at 0x1627 + 0x100 = 0x1727. DataIDs, Offsets and MaxLengths are
    ''' matched by index, so all three arrays must keep the same count and order.
    ''' </summary>
    Private Sub Append_MOI_Block1_v0003()
        ' The DataIDs are listed in ascending offset order. Index 0 pairs with Offsets(0) = 0x4
        ' and MaxLengths(0) = 0xD, and index 11 (ImageFace) with 0x179 and 0x1400. In the same
        ' way, Sex is 0x1 long at 0xE1, so DocNo follows at 0xE2. IssueDate and ExpireDate are
        ' both 0x8 long, at 0x167 and 0x16F.
        Dim DataIDs As DataField_MOI_Block1_v0003() = New DataField_MOI_Block1_v0003() _
                               { _
                                   DataField_MOI_Block1_v0003.PID _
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
                                 , DataField_MOI_Block1_v0003.MOI_Block1_v0003_Sign _
                               }
        ' Bytes 0x0 to 0x3 of the block come before the first field. Each field starts where the
        ' previous one ends. For example, PID 0x4 + 0xD = 0x11 gives NameTH's offset, and
        ' ImageFace 0x179 + 0x1400 (5120) = 0x1579 gives AddressOnCard's. Changing one length
        ' means moving every later offset.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H11 _
                                    , &H75 _
                                    , &HD9 _
                                    , &HE1 _
                                    , &HE2 _
                                    , &HF6 _
                                    , &H15A _
                                    , &H167 _
                                    , &H16F _
                                    , &H177 _
                                    , &H179 _
                                    , &H1579 _
                                    , &H1619 _
                                    , &H1627 _
                                }
        ' Lengths use the same unit as the offsets, since each offset is the previous offset plus
        ' its length. ImageFace at 0x1400 is by far the largest entry.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &HD _
                                     , &H64 _
                                     , &H64 _
                                     , &H8 _
                                     , &H1 _
                                     , &H14 _
                                     , &H64 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H1400 _
                                     , &HA0 _
                                     , &HE _
                                     , &H100 _
                                   }
        ' The block version is not passed. _DataDic gets only the applet, the block and the three
        ' tables, each copied into a new List(Of UInt32), with the field enum values going in as
        ' UInt32 IDs.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_1_MOI, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' Version 4 of MOI Block_1 has the same 15 offsets and lengths as version 3. Only the field
    ''' IDs differ: they come from DataField_MOI_Block1_v0004, with MOI_Block1_v0004_Sign in place
    ''' of MOI_Block1_v0003_Sign.
    ''' </summary>
    Private Sub Append_MOI_Block1_v0004()
        ' The field list has the same 15 names in the same order as version 3. Index n here
        ' therefore lines up both with index n of version 3's arrays and with the offsets below.
        Dim DataIDs As DataField_MOI_Block1_v0004() = New DataField_MOI_Block1_v0004() _
                               { _
                                   DataField_MOI_Block1_v0004.PID _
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
                                 , DataField_MOI_Block1_v0004.MOI_Block1_v0004_Sign _
                               }
        ' This table is identical to version 3's, but it is a separate copy, so a change to one
        ' does not carry to the other.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H11 _
                                    , &H75 _
                                    , &HD9 _
                                    , &HE1 _
                                    , &HE2 _
                                    , &HF6 _
                                    , &H15A _
                                    , &H167 _
                                    , &H16F _
                                    , &H177 _
                                    , &H179 _
                                    , &H1579 _
                                    , &H1619 _
                                    , &H1627 _
                                }
        ' These lengths sum to 0x1723, the span from 0x4 to 0x1727. ImageFace alone takes 0x1400
        ' of that, so the other 14 fields share 0x323.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &HD _
                                     , &H64 _
                                     , &H64 _
                                     , &H8 _
                                     , &H1 _
                                     , &H14 _
                                     , &H64 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H1400 _
                                     , &HA0 _
                                     , &HE _
                                     , &H100 _
                                   }
        ' The same applet and block as version 3 are passed, so the chosen version shows only in
        ' the DataIDs.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_1_MOI, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is MOI Block_2 version 3, which is listed only in private mode. It has 14 fields, from
    ''' HID at 0x4 to MOI_v0003_Update ending at 0x2E9 + 0x8 = 0x2F1.
    ''' </summary>
    Private Sub Append_MOI_Block2_v0003()
        ' The fields come in groups. HID and Address are first, then RDescHouse, NAT and Religion.
        ' Next are a father triple (FID, FaName, FNAT) and a mother triple (MID, MaName, MNAT),
        ' both with lengths 0xD, 0x50 and 0x14. MoveInDate, the signature and the update come
        ' last.
        Dim DataIDs As DataField_MOI_Block2_v0003() = New DataField_MOI_Block2_v0003() _
                               { _
                                   DataField_MOI_Block2_v0003.HID _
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
                                 , DataField_MOI_Block2_v0003.MOI_v0003_Update _
                               }
        ' The fields are contiguous, as in Block_1. HID 0x4 + 0xB = 0xF gives Address's offset,
        ' and MoveInDate 0x1E1 + 0x8 = 0x1E9 gives MOI_Block2_v0003_Sign's. HID and Address have
        ' the same offsets and lengths as HID_Public and Address_Public in MOI5.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &HF _
                                    , &HAF _
                                    , &HD7 _
                                    , &HEB _
                                    , &HFF _
                                    , &H10C _
                                    , &H15C _
                                    , &H170 _
                                    , &H17D _
                                    , &H1CD _
                                    , &H1E1 _
                                    , &H1E9 _
                                    , &H2E9 _
                                }
        ' 0x100 is MOI_Block2_v0003_Sign; the final 0x8 is MOI_v0003_Update.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &HB _
                                     , &HA0 _
                                     , &H28 _
                                     , &H14 _
                                     , &H14 _
                                     , &HD _
                                     , &H50 _
                                     , &H14 _
                                     , &HD _
                                     , &H50 _
                                     , &H14 _
                                     , &H8 _
                                     , &H100 _
                                     , &H8 _
                                   }
        ' Block_2 is passed here, which keeps this table apart from the Block_1 tables that the
        ' two MOI Block_1 methods add under the same applet. The father and mother triples each
        ' span 0x71 bytes, so MID at 0x170 is FID's 0xFF plus 0x71.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_1_MOI, _
                                BlockIDType.Block_2, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is MOI2 Block_1 version 3, private mode only. It has 11 fields, from BornPlace at 0x4
    ''' to MOI2_Update ending at 0x33B.
    ''' </summary>
    Private Sub Append_MOI2_Block1_v0003()
        ' Birth place and move-in place are both 0x96 long, and each is followed by an 0x8 date.
        ' BornMoveIn at 0xA2 is therefore 0x9E past BornPlace, and BornMoveInDate sits at 0xA2 +
        ' 0x96 = 0x138.
        Dim DataIDs As DataField_MOI2_Block1_v0003() = New DataField_MOI2_Block1_v0003() _
                               { _
                                   DataField_MOI2_Block1_v0003.BornPlace _
                                 , DataField_MOI2_Block1_v0003.BornDate _
                                 , DataField_MOI2_Block1_v0003.BornMoveIn _
                                 , DataField_MOI2_Block1_v0003.BornMoveInDate _
                                 , DataField_MOI2_Block1_v0003.BornInfPID _
                                 , DataField_MOI2_Block1_v0003.BornInfName _
                                 , DataField_MOI2_Block1_v0003.BornInfRelation _
                                 , DataField_MOI2_Block1_v0003.BornRCodeDesc _
                                 , DataField_MOI2_Block1_v0003.BornOfficer _
                                 , DataField_MOI2_Block1_v0003.MOI2_Block1_v0003_Sign _
                                 , DataField_MOI2_Block1_v0003.MOI2_Update _
                               }
        ' BornPlace 0x4 + 0x96 (150) = 0x9A gives BornDate's offset, and BornOfficer 0x1E3 + 0x50
        ' = 0x233 gives MOI2_Block1_v0003_Sign's.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H9A _
                                    , &HA2 _
                                    , &H138 _
                                    , &H140 _
                                    , &H14D _
                                    , &H19D _
                                    , &H1BB _
                                    , &H1E3 _
                                    , &H233 _
                                    , &H333 _
                                }
        ' The last 0x8 belongs to MOI2_Update at 0x333, so the block runs to 0x333 + 0x8 = 0x33B.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &H96 _
                                     , &H8 _
                                     , &H96 _
                                     , &H8 _
                                     , &HD _
                                     , &H50 _
                                     , &H1E _
                                     , &H28 _
                                     , &H50 _
                                     , &H100 _
                                     , &H8 _
                                   }
        ' Applet_2_MOI2 is passed, matching the SetDataLayout case that calls this method, with
        ' Block_1, the only block MOI2 has. The lengths sum to 0x337, the span from 0x4 to 0x33B.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_2_MOI2, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is MOI3 Block_1 version 3, private mode only. It has four first-name fields, the same
    ''' four for the last name, then signature and update: 10 fields ending at 0x1F2 + 0x8 = 0x1FA.
    ''' </summary>
    Private Sub Append_MOI3_Block1_v0003()
        ' Indexes 0 to 3 are the first-name group and 4 to 7 the last-name group, each ordered No,
        ' RCodeDesc, Date, then the name. Index n and index n + 4 therefore have equal lengths,
        ' and their offsets are 0x77 apart, for example 0x37 and 0xAE.
        Dim DataIDs As DataField_MOI3_Block1_v0003() = New DataField_MOI3_Block1_v0003() _
                               { _
                                   DataField_MOI3_Block1_v0003.ChangeFNameNo _
                                 , DataField_MOI3_Block1_v0003.ChangeFNameRCodeDesc _
                                 , DataField_MOI3_Block1_v0003.ChangeFNameDate _
                                 , DataField_MOI3_Block1_v0003.ChangeFName _
                                 , DataField_MOI3_Block1_v0003.ChangeLNameNo _
                                 , DataField_MOI3_Block1_v0003.ChangeLNameRCodeDesc _
                                 , DataField_MOI3_Block1_v0003.ChangeLNameDate _
                                 , DataField_MOI3_Block1_v0003.ChangeLName _
                                 , DataField_MOI3_Block1_v0003.MOI3_Block1_v0003_Sign _
                                 , DataField_MOI3_Block1_v0003.MOI3_Update _
                               }
        ' The first-name and last-name groups have equal lengths (0xB + 0x28 + 0x8 + 0x3C = 0x77).
        ' ChangeLNameNo is therefore at 0x4 + 0x77 = 0x7B.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &HF _
                                    , &H37 _
                                    , &H3F _
                                    , &H7B _
                                    , &H86 _
                                    , &HAE _
                                    , &HB6 _
                                    , &HF2 _
                                    , &H1F2 _
                                }
        ' After the two 0x77 groups, the signature starts at 0x4 + 2 * 0x77 = 0xF2. Its 0x100
        ' length puts MOI3_Update at 0x1F2.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &HB _
                                     , &H28 _
                                     , &H8 _
                                     , &H3C _
                                     , &HB _
                                     , &H28 _
                                     , &H8 _
                                     , &H3C _
                                     , &H100 _
                                     , &H8 _
                                   }
        ' MOI3 ends at 0x1FA and MOI4 at 0x1FB. Both end with the same pair of fields: a 0x100
        ' signature followed by an 0x8 update.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_3_MOI3, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is MOI4 Block_1 version 3, private mode only. It has 10 fields, from CoPID at 0x4 to
    ''' MOI4_Update ending at 0x1F3 + 0x8 = 0x1FB.
    ''' </summary>
    Private Sub Append_MOI4_Block1_v0003()
        ' The marry fields (indexes 2 to 4) and the divorce fields (5 to 7) run in parallel, each
        ' ordered Date, No, RCodeDesc. Index n and index n + 3 share a length and lie 0x49 apart,
        ' for example 0x69 and 0xB2.
        Dim DataIDs As DataField_MOI4_Block1_v0003() = New DataField_MOI4_Block1_v0003() _
                               { _
                                   DataField_MOI4_Block1_v0003.CoPID _
                                 , DataField_MOI4_Block1_v0003.CoName _
                                 , DataField_MOI4_Block1_v0003.MarryDate _
                                 , DataField_MOI4_Block1_v0003.MarryNo _
                                 , DataField_MOI4_Block1_v0003.MarryRCodeDesc _
                                 , DataField_MOI4_Block1_v0003.DivorceDate _
                                 , DataField_MOI4_Block1_v0003.DivorceNo _
                                 , DataField_MOI4_Block1_v0003.DivorceRCodeDesc _
                                 , DataField_MOI4_Block1_v0003.MOI4_Block1_v0003_Sign _
                                 , DataField_MOI4_Block1_v0003.MOI4_Update _
                               }
        ' CoPID 0x4 + 0xD = 0x11 gives CoName's offset. The marry and divorce triples both use
        ' lengths 0x8, 0xF and 0x32 (0x49 bytes in all), so DivorceDate is at 0x61 + 0x49 = 0xAA.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H11 _
                                    , &H61 _
                                    , &H69 _
                                    , &H78 _
                                    , &HAA _
                                    , &HB2 _
                                    , &HC1 _
                                    , &HF3 _
                                    , &H1F3 _
                                }
        ' CoName at 0x11 is 0x50 long, which is why the marry group begins at 0x61. The divorce
        ' group ends at 0xC1 + 0x32 = 0xF3, and the signature and update follow as in MOI3.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &HD _
                                     , &H50 _
                                     , &H8 _
                                     , &HF _
                                     , &H32 _
                                     , &H8 _
                                     , &HF _
                                     , &H32 _
                                     , &H100 _
                                     , &H8 _
                                   }
        ' Applet_4_MOI4 and Block_1 are passed. MOI4 has no other block, so this is the only table
        ' ever appended for it.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_4_MOI4, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is WVOT Block_1 version 2: ten short fields ending at 0x1E + 0x1 = 0x1F.
    ''' </summary>
    Private Sub Append_WVOT_Block1_v0002()
        ' WVOT_Update is fifth here, between WVOT_Medal and WVOT_Army. In MOI2, MOI3, MOI4, MOD
        ' and MOE the update field comes last.
        Dim DataIDs As DataField_WVOT_Block1_v0002() = New DataField_WVOT_Block1_v0002() _
                               { _
                                   DataField_WVOT_Block1_v0002.WVOT_Level _
                                 , DataField_WVOT_Block1_v0002.WVOT_No _
                                 , DataField_WVOT_Block1_v0002.WVOT_JoinWar _
                                 , DataField_WVOT_Block1_v0002.WVOT_Medal _
                                 , DataField_WVOT_Block1_v0002.WVOT_Update _
                                 , DataField_WVOT_Block1_v0002.WVOT_Army _
                                 , DataField_WVOT_Block1_v0002.WVOT_Salary _
                                 , DataField_WVOT_Block1_v0002.WVOT_Deform _
                                 , DataField_WVOT_Block1_v0002.WVOT_PensionNormal _
                                 , DataField_WVOT_Block1_v0002.WVOT_PensionSpecial _
                               }
        ' Offsets here start at 0x0, where every other block starts at 0x4. WVOT_Update ends at
        ' 0xD + 0x8 = 0x15, but WVOT_Army starts at 0x19, so bytes 0x15 to 0x18 belong to no
        ' field. Apart from that gap, each field starts where the previous one ends.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H0 _
                                    , &H2 _
                                    , &H9 _
                                    , &HB _
                                    , &HD _
                                    , &H19 _
                                    , &H1B _
                                    , &H1C _
                                    , &H1D _
                                    , &H1E _
                                }
        ' WVOT_Army is 0x2 long; the four fields after it are one unit each.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &H2 _
                                     , &H7 _
                                     , &H2 _
                                     , &H2 _
                                     , &H8 _
                                     , &H2 _
                                     , &H1 _
                                     , &H1 _
                                     , &H1 _
                                     , &H1 _
                                   }
        ' No field here is longer than 0x8, and the table spans 0x0 to 0x1F. The lengths add up to
        ' 0x1B, four less than that span because of the unused bytes 0x15 to 0x18.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_5_WVOT, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is NHSO Block_1 version 2: 18 contiguous fields, from NHSO_Privilege at 0x4 to
    ''' NHSO_HMainOPDesc ending at 0x1A5 + 0x50 = 0x1F5.
    ''' </summary>
    Private Sub Append_NHSO_Block1_v0002()
        ' NHSO_Update is eighth here, after the two dates, rather than last. NHSO_Hospital1 and
        ' NHSO_Hospital2 have the same length, 0x50, at 0xA4 and 0xF4.
        Dim DataIDs As DataField_NHSO_Block1_v0002() = New DataField_NHSO_Block1_v0002() _
                               { _
                                   DataField_NHSO_Block1_v0002.NHSO_Privilege _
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
                                 , DataField_NHSO_Block1_v0002.NHSO_HMainOPDesc _
                               }
        ' NHSO_Privilege 0x4 + 0x3C = 0x40 gives NHSO_SubPrivilege's offset. The three 0x9 code
        ' fields at 0x18A, 0x193 and 0x19C step by 9.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H40 _
                                    , &HA4 _
                                    , &HF4 _
                                    , &H144 _
                                    , &H145 _
                                    , &H14D _
                                    , &H155 _
                                    , &H15D _
                                    , &H15E _
                                    , &H16D _
                                    , &H171 _
                                    , &H185 _
                                    , &H188 _
                                    , &H18A _
                                    , &H193 _
                                    , &H19C _
                                    , &H1A5 _
                                }
        ' Because the fields are contiguous, these lengths add up to 0x1F5 - 0x4 = 0x1F1.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &H3C _
                                     , &H64 _
                                     , &H50 _
                                     , &H50 _
                                     , &H1 _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                     , &H1 _
                                     , &HF _
                                     , &H4 _
                                     , &H14 _
                                     , &H3 _
                                     , &H2 _
                                     , &H9 _
                                     , &H9 _
                                     , &H9 _
                                     , &H50 _
                                   }
        ' NHSO_HMainOPDesc at 0x1A5 is one of three 0x50 fields, with the two hospital fields.
        ' Only NHSO_SubPrivilege, at 0x64, is longer.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_6_NHSO, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is MOA Block_1 version 2. It has 9 single fields, then ten Activity1 groups of six
    ''' fields and five Activity2 groups of three: 84 fields in all, ending at 0x221.
    ''' </summary>
    Private Sub Append_MOA_Block1_v0002()
        ' The nine single fields run from 0x4 to 0x37. The Activity1 groups number 1 to 10 and the
        ' Activity2 groups 1 to 5. Both start again at 1, so a suffix such as Code1 appears in
        ' both, and only the Activity1 or Activity2 part of the name tells them apart.
        Dim DataIDs As DataField_MOA_Block1_v0002() = New DataField_MOA_Block1_v0002() _
                               { _
                                   DataField_MOA_Block1_v0002.MOA_Status _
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
                                 , DataField_MOA_Block1_v0002.MOA_Activity2_Unit5 _
                               }
        ' Each Activity1 group is 0x28 bytes (Code 8 + Area 8 + Unit 2 + Date 8 + Zone 1 +
        ' Certificate 13 = 40), so Code n is at 0x37 + (n - 1) * 0x28; for example, Code10 = 0x37
        ' + 0x168 = 0x19F. Each Activity2 group has only Code, Area and Unit, 0x12 bytes. The
        ' first starts at 0x1C7, right after Certificate10 (0x1BA + 0xD), so Code5 is at 0x1C7 + 4
        ' * 0x12 = 0x20F.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H5 _
                                    , &H11 _
                                    , &H15 _
                                    , &H1D _
                                    , &H1E _
                                    , &H1F _
                                    , &H27 _
                                    , &H2F _
                                    , &H37 _
                                    , &H3F _
                                    , &H47 _
                                    , &H49 _
                                    , &H51 _
                                    , &H52 _
                                    , &H5F _
                                    , &H67 _
                                    , &H6F _
                                    , &H71 _
                                    , &H79 _
                                    , &H7A _
                                    , &H87 _
                                    , &H8F _
                                    , &H97 _
                                    , &H99 _
                                    , &HA1 _
                                    , &HA2 _
                                    , &HAF _
                                    , &HB7 _
                                    , &HBF _
                                    , &HC1 _
                                    , &HC9 _
                                    , &HCA _
                                    , &HD7 _
                                    , &HDF _
                                    , &HE7 _
                                    , &HE9 _
                                    , &HF1 _
                                    , &HF2 _
                                    , &HFF _
                                    , &H107 _
                                    , &H10F _
                                    , &H111 _
                                    , &H119 _
                                    , &H11A _
                                    , &H127 _
                                    , &H12F _
                                    , &H137 _
                                    , &H139 _
                                    , &H141 _
                                    , &H142 _
                                    , &H14F _
                                    , &H157 _
                                    , &H15F _
                                    , &H161 _
                                    , &H169 _
                                    , &H16A _
                                    , &H177 _
                                    , &H17F _
                                    , &H187 _
                                    , &H189 _
                                    , &H191 _
                                    , &H192 _
                                    , &H19F _
                                    , &H1A7 _
                                    , &H1AF _
                                    , &H1B1 _
                                    , &H1B9 _
                                    , &H1BA _
                                    , &H1C7 _
                                    , &H1CF _
                                    , &H1D7 _
                                    , &H1D9 _
                                    , &H1E1 _
                                    , &H1E9 _
                                    , &H1EB _
                                    , &H1F3 _
                                    , &H1FB _
                                    , &H1FD _
                                    , &H205 _
                                    , &H20D _
                                    , &H20F _
                                    , &H217 _
                                    , &H21F _
                                }
        ' Lengths follow the same pattern as DataIDs. After the nine leading entries, 0x8, 0x8,
        ' 0x2, 0x8, 0x1, 0xD repeats ten times, then 0x8, 0x8, 0x2 repeats five times. Adding or
        ' dropping a group means editing all three arrays at the same index.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &H1 _
                                     , &HC _
                                     , &H4 _
                                     , &H8 _
                                     , &H1 _
                                     , &H1 _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H1 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H1 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H1 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H1 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H1 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H1 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H1 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H1 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H1 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H1 _
                                     , &HD _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                     , &H8 _
                                     , &H8 _
                                     , &H2 _
                                   }
        ' Index 9 + 6k is the Code of Activity1 group k + 1. For example, index 63 is
        ' MOA_Activity1_Code10 at 0x19F, and index 69 is MOA_Activity2_Code1 at 0x1C7.
        ' MOA_Activity2_Unit5, the last entry at index 83, starts at 0x21F and is 0x2 long, ending
        ' the block at 0x221.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_7_MOA, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is MOD Block_1 version 1: 31 contiguous fields, from MOD_PID at 0x4 to MOD_Update
    ''' ending at 0x20A + 0x8 = 0x212.
    ''' </summary>
    Private Sub Append_MOD_Block1_v0001()
        ' Every field in this file whose name contains Date is 0x8 long, and so is every update
        ' field. In MOD these are MOD_RegisDate, MOD_StdDocNoDate, MOD_InGroupDate, MOD_CallDate,
        ' MOD_BodyChkDate, the three reserve dates, MOD_RetireDate and MOD_Update.
        Dim DataIDs As DataField_MOD_Block1_v0001() = New DataField_MOD_Block1_v0001() _
                               { _
                                   DataField_MOD_Block1_v0001.MOD_PID _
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
                                 , DataField_MOD_Block1_v0001.MOD_Update _
                               }
        ' MOD_AddrHNo through MOD_AddrCC are four 0x1E (30) fields at 0x19, 0x37, 0x55 and 0x73.
        ' MOD_Unit2_3 and MOD_Unit5 are two 0x32 fields at 0x11C and 0x14E.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H11 _
                                    , &H19 _
                                    , &H37 _
                                    , &H55 _
                                    , &H73 _
                                    , &H91 _
                                    , &H95 _
                                    , &H96 _
                                    , &HB4 _
                                    , &HBE _
                                    , &HBF _
                                    , &HC3 _
                                    , &HD7 _
                                    , &HDF _
                                    , &HE7 _
                                    , &HF6 _
                                    , &H105 _
                                    , &H112 _
                                    , &H11C _
                                    , &H14E _
                                    , &H180 _
                                    , &H188 _
                                    , &H1A6 _
                                    , &H1AE _
                                    , &H1CC _
                                    , &H1EA _
                                    , &H1F2 _
                                    , &H1FA _
                                    , &H202 _
                                    , &H20A _
                                }
        ' Because the fields are contiguous, these lengths add up to 0x212 - 0x4 = 0x20E.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &HD _
                                     , &H8 _
                                     , &H1E _
                                     , &H1E _
                                     , &H1E _
                                     , &H1E _
                                     , &H4 _
                                     , &H1 _
                                     , &H1E _
                                     , &HA _
                                     , &H1 _
                                     , &H4 _
                                     , &H14 _
                                     , &H8 _
                                     , &H8 _
                                     , &HF _
                                     , &HF _
                                     , &HD _
                                     , &HA _
                                     , &H32 _
                                     , &H32 _
                                     , &H8 _
                                     , &H1E _
                                     , &H8 _
                                     , &H1E _
                                     , &H1E _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                   }
        ' MOD has no signature field, unlike the MOI, MOI2, MOI3 and MOI4 blocks; its last entry
        ' is MOD_Update at 0x20A. The reserve and retire dates at 0x1EA, 0x1F2, 0x1FA and 0x202
        ' step by 0x8.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_8_MOD, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is NEP Block_1 version 1: 20 fields ending at 0xC0 + 0x1 = 0xC1. Each NEP_DTn is one
    ''' unit long and is followed by its NEP_DTnDesc.
    ''' </summary>
    Private Sub Append_NEP_Block1_v0001()
        ' The five leading fields are a 0x1 status and four 0x8 dates, ending at 0x25, where the
        ' NEP_DT1 pair begins. The DT pairs fill indexes 5 to 16, so NEP_DTn is at index 3 + 2n
        ' and NEP_DTnDesc at 4 + 2n.
        Dim DataIDs As DataField_NEP_Block1_v0001() = New DataField_NEP_Block1_v0001() _
                               { _
                                   DataField_NEP_Block1_v0001.NEP_DisabilityStatus _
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
                                 , DataField_NEP_Block1_v0001.NEP_BDStatus _
                               }
        ' NEP_DT1 at 0x25 + 0x1 = 0x26 gives NEP_DT1Desc's offset. NEP_DT1Desc ends at 0x26 + 0xB
        ' = 0x31, where NEP_DT2 starts.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H5 _
                                    , &HD _
                                    , &H15 _
                                    , &H1D _
                                    , &H25 _
                                    , &H26 _
                                    , &H31 _
                                    , &H32 _
                                    , &H4B _
                                    , &H4C _
                                    , &H67 _
                                    , &H68 _
                                    , &H85 _
                                    , &H86 _
                                    , &H8E _
                                    , &H8F _
                                    , &H9A _
                                    , &HA7 _
                                    , &HC0 _
                                }
        ' The NEP_DTnDesc lengths differ per n: 0xB, 0x19, 0x1B, 0x1D, 0x8 and 0xB for n = 1 to 6.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &H1 _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                     , &H1 _
                                     , &HB _
                                     , &H1 _
                                     , &H19 _
                                     , &H1 _
                                     , &H1B _
                                     , &H1 _
                                     , &H1D _
                                     , &H1 _
                                     , &H8 _
                                     , &H1 _
                                     , &HB _
                                     , &HD _
                                     , &H19 _
                                     , &H1 _
                                   }
        ' NEP_GuardianPID is 0xD long, like the other PID fields in this file (PID, FID, MID,
        ' CoPID, BornInfPID and MOD_PID). NEP_BDStatus ends version 1 at 0xC0.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_9_NEP, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' NEP Block_1 version 2 keeps version 1's 20 fields at the same offsets and lengths. It adds
    ''' NEP_DT7 at 0xC1 and NEP_DT7Desc at 0xC2 (length 0x8), so the block ends at 0xCA. NEP_DT7
    ''' comes after NEP_BDStatus, not after NEP_DT6Desc.
    ''' </summary>
    Private Sub Append_NEP_Block1_v0002()
        ' Indexes 0 to 19 have the same field names as version 1, taken from
        ' DataField_NEP_Block1_v0002 instead. The two new entries at indexes 20 and 21 come after
        ' NEP_BDStatus, which leaves every earlier index and offset where version 1 has it.
        Dim DataIDs As DataField_NEP_Block1_v0002() = New DataField_NEP_Block1_v0002() _
                               { _
                                   DataField_NEP_Block1_v0002.NEP_DisabilityStatus _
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
                                 , DataField_NEP_Block1_v0002.NEP_DT7Desc _
                               }
        ' The first 20 entries must stay equal to version 1's; only the last two are new.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H5 _
                                    , &HD _
                                    , &H15 _
                                    , &H1D _
                                    , &H25 _
                                    , &H26 _
                                    , &H31 _
                                    , &H32 _
                                    , &H4B _
                                    , &H4C _
                                    , &H67 _
                                    , &H68 _
                                    , &H85 _
                                    , &H86 _
                                    , &H8E _
                                    , &H8F _
                                    , &H9A _
                                    , &HA7 _
                                    , &HC0 _
                                    , &HC1 _
                                    , &HC2 _
                                }
        ' Only the last two lengths are new: 0x1 for NEP_DT7, like every NEP_DTn, and 0x8 for
        ' NEP_DT7Desc, the same as NEP_DT5Desc.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &H1 _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                     , &H8 _
                                     , &H1 _
                                     , &HB _
                                     , &H1 _
                                     , &H19 _
                                     , &H1 _
                                     , &H1B _
                                     , &H1 _
                                     , &H1D _
                                     , &H1 _
                                     , &H8 _
                                     , &H1 _
                                     , &HB _
                                     , &HD _
                                     , &H19 _
                                     , &H1 _
                                     , &H1 _
                                     , &H8 _
                                   }
        ' Version 2 is appended under the same applet and block as version 1. Only the enum type
        ' of its DataIDs and its two extra entries tell the two tables apart.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_9_NEP, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is MOE Block_1 version 1: ten records of Degree, Faculty, Major and GradDate, then
    ''' MOE_Update. That makes 41 fields ending at 0x46E + 0x8 = 0x476.
    ''' </summary>
    Private Sub Append_MOE_Block1_v0001()
        ' Indexes 4k to 4k + 3 hold record k + 1 (Degree, Faculty, Major, GradDate), and index 40
        ' is MOE_Update. For example, index 36 is MOE_Degree10 at 0x3FD.
        Dim DataIDs As DataField_MOE_Block1_v0001() = New DataField_MOE_Block1_v0001() _
                               { _
                                   DataField_MOE_Block1_v0001.MOE_Degree1 _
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
                                 , DataField_MOE_Block1_v0001.MOE_Update _
                               }
        ' Each record is 0x71 bytes (0x11 + 0x8 + 0x50 + 0x8 = 113), so Degree n is at 0x4 + (n -
        ' 1) * 0x71; for example, Degree10 = 0x4 + 0x3F9 = 0x3FD.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H15 _
                                    , &H1D _
                                    , &H6D _
                                    , &H75 _
                                    , &H86 _
                                    , &H8E _
                                    , &HDE _
                                    , &HE6 _
                                    , &HF7 _
                                    , &HFF _
                                    , &H14F _
                                    , &H157 _
                                    , &H168 _
                                    , &H170 _
                                    , &H1C0 _
                                    , &H1C8 _
                                    , &H1D9 _
                                    , &H1E1 _
                                    , &H231 _
                                    , &H239 _
                                    , &H24A _
                                    , &H252 _
                                    , &H2A2 _
                                    , &H2AA _
                                    , &H2BB _
                                    , &H2C3 _
                                    , &H313 _
                                    , &H31B _
                                    , &H32C _
                                    , &H334 _
                                    , &H384 _
                                    , &H38C _
                                    , &H39D _
                                    , &H3A5 _
                                    , &H3F5 _
                                    , &H3FD _
                                    , &H40E _
                                    , &H416 _
                                    , &H466 _
                                    , &H46E _
                                }
        ' The pattern 0x11, 0x8, 0x50, 0x8 repeats ten times; the final 0x8 is MOE_Update.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &H11 _
                                     , &H8 _
                                     , &H50 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H50 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H50 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H50 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H50 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H50 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H50 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H50 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H50 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H50 _
                                     , &H8 _
                                     , &H8 _
                                   }
        ' The ten records span 10 * 0x71 = 0x46A bytes from 0x4, which puts MOE_Update at 0x46E.
        ' Dropping a record would move MOE_Update back by 0x71.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_10_MOE, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is MOE Block_1 version 2. It has eight records instead of ten, each with GPA and
    ''' Graduate added and Major cut from 0x50 to 0x32. That makes 49 fields ending at 0x44C + 0x8 =
    ''' 0x454.
    ''' </summary>
    Private Sub Append_MOE_Block1_v0002()
        ' Each record now has six fields, with GPA and Graduate between Major and GradDate. Record
        ' k + 1 is therefore at indexes 6k to 6k + 5, and MOE_Update is index 48. For example,
        ' index 42 is MOE_Degree8 at 0x3C3.
        Dim DataIDs As DataField_MOE_Block1_v0002() = New DataField_MOE_Block1_v0002() _
                               { _
                                   DataField_MOE_Block1_v0002.MOE_Degree1 _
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
                                 , DataField_MOE_Block1_v0002.MOE_Update _
                               }
        ' Each record is 0x89 bytes (0x11 + 0x8 + 0x32 + 0x4 + 0x32 + 0x8 = 137), so Degree n
        ' starts at 0x4 + (n - 1) * 0x89. For example, Degree8 = 0x4 + 0x3BF = 0x3C3. Offsets
        ' match version 1 only up to MOE_Major1 at 0x1D; from MOE_GPA1 on, every position differs.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &H15 _
                                    , &H1D _
                                    , &H4F _
                                    , &H53 _
                                    , &H85 _
                                    , &H8D _
                                    , &H9E _
                                    , &HA6 _
                                    , &HD8 _
                                    , &HDC _
                                    , &H10E _
                                    , &H116 _
                                    , &H127 _
                                    , &H12F _
                                    , &H161 _
                                    , &H165 _
                                    , &H197 _
                                    , &H19F _
                                    , &H1B0 _
                                    , &H1B8 _
                                    , &H1EA _
                                    , &H1EE _
                                    , &H220 _
                                    , &H228 _
                                    , &H239 _
                                    , &H241 _
                                    , &H273 _
                                    , &H277 _
                                    , &H2A9 _
                                    , &H2B1 _
                                    , &H2C2 _
                                    , &H2CA _
                                    , &H2FC _
                                    , &H300 _
                                    , &H332 _
                                    , &H33A _
                                    , &H34B _
                                    , &H353 _
                                    , &H385 _
                                    , &H389 _
                                    , &H3BB _
                                    , &H3C3 _
                                    , &H3D4 _
                                    , &H3DC _
                                    , &H40E _
                                    , &H412 _
                                    , &H444 _
                                    , &H44C _
                                }
        ' The pattern 0x11, 0x8, 0x32, 0x4, 0x32, 0x8 repeats eight times; the final 0x8 is
        ' MOE_Update.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &H11 _
                                     , &H8 _
                                     , &H32 _
                                     , &H4 _
                                     , &H32 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H32 _
                                     , &H4 _
                                     , &H32 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H32 _
                                     , &H4 _
                                     , &H32 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H32 _
                                     , &H4 _
                                     , &H32 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H32 _
                                     , &H4 _
                                     , &H32 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H32 _
                                     , &H4 _
                                     , &H32 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H32 _
                                     , &H4 _
                                     , &H32 _
                                     , &H8 _
                                     , &H11 _
                                     , &H8 _
                                     , &H32 _
                                     , &H4 _
                                     , &H32 _
                                     , &H8 _
                                     , &H8 _
                                   }
        ' Eight records of 0x89 fill 0x448 bytes from 0x4, placing MOE_Update at 0x44C. Version 2
        ' thus ends 0x22 bytes before version 1's 0x476, even though each of its records is
        ' larger.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_10_MOE, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

    ''' <summary>
    ''' This is MOI5 Block_1 version 1, present in both modes. HID_Public and Address_Public use the
    ''' same offsets and lengths as HID and Address in MOI Block_2 (0x4 with 0xB, and 0xF with
    ''' 0xA0). MOI5_Update follows at 0xAF.
    ''' </summary>
    Private Sub Append_MOI5_Block1_v0001()
        ' With three fields this is the smallest table in this file, and the only one
        ' SetDataLayout appends for MOI5. Its field IDs come from DataField_MOI5_Block1_v0001.
        Dim DataIDs As DataField_MOI5_Block1_v0001() = New DataField_MOI5_Block1_v0001() _
                               { _
                                   DataField_MOI5_Block1_v0001.HID_Public _
                                 , DataField_MOI5_Block1_v0001.Address_Public _
                                 , DataField_MOI5_Block1_v0001.MOI5_Update _
                               }
        ' Offsets 0x4 and 0xF match the first two in MOI Block_2, and 0xAF is where RDescHouse
        ' starts in that block; here 0xAF holds MOI5_Update instead.
        Dim Offsets As UInt32() = New UInt32() _
                                { _
                                      &H4 _
                                    , &HF _
                                    , &HAF _
                                }
        ' Starting at 0x4, the three lengths 0xB + 0xA0 + 0x8 end the block at 0xB7.
        Dim MaxLengths As UInt32() = New UInt32() _
                                   { _
                                       &HB _
                                     , &HA0 _
                                     , &H8 _
                                   }
        ' Applet_11_MOI5 and Block_1 are passed. MOI5 is in both arrays of GetAppletList, so this
        ' table can be reached in either mode.
        _DataDic.Append(New List(Of UInt32)(DataIDs), _
                                AppletIDType.Applet_11_MOI5, _
                                BlockIDType.Block_1, _
                                New List(Of UInt32)(Offsets), _
                                New List(Of UInt32)(MaxLengths))
    End Sub

End Class
