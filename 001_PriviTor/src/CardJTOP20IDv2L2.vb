''' <summary>
''' Describes one card type: which applets it carries, which blocks each applet holds, which
''' versions each block may have, and where every data field sits inside each block version. The
''' constructor rejects any other card type, then calls GetAppletList, GetBlockListInApplet and
''' GetBlockVersionListInBlock in that order to fill the inherited _Applets, _Blocks and
''' _BlockVersions tables. Each step reads the result of the step before it, and all three are
''' filtered by the _IncludePrivate flag. Later, SetDataLayout takes one applet, block and version
''' and, when that combination is known, appends the matching field layout to the shared _DataDic
''' created at the end of construction. Each layout is three parallel lists of field identifiers,
''' start positions and lengths, where entry i of each list describes the same field.
''' </summary>
Public Class CardJTOP20IDv2L2
    Inherits BaseCard
    ''' <summary>
    ''' Enum member for this class's card type; the constructor's check names the same member
    ''' directly instead of reading this constant.
    ''' </summary>
    Private Const CARD_TYPE As TypeOfCardType = TypeOfCardType.Type_8_JTOP20IDv2L2

#Region "Initial"
    ''' <summary>
    ''' Builds the public-only view by delegating with blnIncludePrivate set to False, so Applet_2,
    ''' Applet_3, Applet_4 and Block_2 of Applet_1 are left out of the tables.
    ''' </summary>
    Public Sub New(intCardType As Integer)
        Me.New(intCardType, False)
    End Sub
    ''' <summary>
    ''' Validates the card type, then builds the applet, block and block-version tables in a fixed
    ''' order. Each step reads what the previous one produced, so the order of these statements
    ''' can't change.
    ''' </summary>
    Public Sub New(intCardType As Integer, blnIncludePrivate As Boolean)
        MyBase.New(intCardType)
        ' _TypeOfCard is checked after the base constructor has run with intCardType. Any value
        ' other than Type_8_JTOP20IDv2L2 stops construction with an exception, so an existing
        ' instance always describes this one card layout.
        If _TypeOfCard <> TypeOfCardType.Type_8_JTOP20IDv2L2 Then
            Throw New Exception("Card Type ไม่ถูกต้อง")
        End If
        ' Must be set before GetAppletList and GetBlockListInApplet run, because both read it to
        ' choose between the full list and the public list. Setting it afterwards would leave the
        ' tables built from whatever value the field held before.
        _IncludePrivate = blnIncludePrivate
        ' Fills _Applets, which the loop below walks. With the public view that is 8 applets; with
        ' private data included it is 11.
        GetAppletList()
        For Each a In _Applets
            ' The block list for applet a is stored first because the inner loop reads it back
            ' through _Blocks.Item(a).
            _Blocks.Add(a, GetBlockListInApplet(a))
            ' Version lists are gathered per block into a fresh dictionary for this applet. For
            ' Applet_1 with private data, it ends as Block_1 mapped to {3, 4} and Block_2 mapped
            ' to {3}.
            Dim dicBlockVersion As New Dictionary(Of BlockIDType, List(Of UShort))
            For Each b In _Blocks.Item(a)
                ' Only blocks returned by GetBlockListInApplet are looked up here, and each of
                ' those has an entry in GetBlockVersionListInBlock's table, so these lookups find
                ' their key. A block missing from that table would throw instead.
                dicBlockVersion.Add(b, GetBlockVersionListInBlock(a, b))
            Next
            ' Stored under the same applet key as _Blocks, so _Blocks and _BlockVersions end up
            ' with the same set of keys, in _Applets order.
            _BlockVersions.Add(a, dicBlockVersion)
        Next
        ' The field dictionary starts empty. No layout enters it until SetDataLayout is called for
        ' a particular applet, block and version.
        _DataDic = New DataFieldDic
    End Sub
#End Region

    ''' <summary>
    ''' Picks the field layout for one applet, block and version through nested Select Case, appends
    ''' it to _DataDic and returns True. Any combination without a layout, such as Applet_1 Block_1
    ''' version 5 or Applet_2 Block_2, falls through every case to the final Return False without
    ''' calling any Append method. The accepted versions match those listed by
    ''' GetBlockVersionListInBlock one for one. _IncludePrivate is not consulted, so private layouts
    ''' are appended when asked for even on a public-only instance.
    ''' </summary>
    Public Overrides Function SetDataLayout(AppletID As AppletIDType, BlockID As BlockIDType, BlockVersion As UShort) As Boolean
        ' The outer level chooses by applet, the middle by block and the innermost by version. A
        ' match calls its Append method and returns at once, so at most one layout is appended per
        ' call.
        Select Case AppletID
            ' Applet_1 is the only applet here with two blocks, and its Block_1 accepts two
            ' versions.
            Case AppletIDType.Applet_1_MOI
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 3
                                Append_MOI_Block1_v0003()
                                Return True
                            ' Version 4 has its own method even though its positions and lengths
                            ' equal version 3's, because its field identifiers come from a
                            ' different enum.
                            Case 4
                                Append_MOI_Block1_v0004()
                                Return True
                        End Select

                    ' Block_2 accepts only version 3; any other version drops through to Return
                    ' False.
                    Case BlockIDType.Block_2
                        Select Case BlockVersion
                            Case 3
                                Append_MOI_Block2_v0003()
                                Return True
                        End Select
                End Select

            ' Applet_2, Applet_3 and Applet_4 each accept Block_1 version 3 only. They appear in
            ' the applet table only when _IncludePrivate is True, yet this method still appends
            ' them if asked.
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


            ' Applet_5, Applet_6 and Applet_7 each accept only version 2 of Block_1.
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


            ' Applet_8 accepts only version 1.
            Case AppletIDType.Applet_8_MOD
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 1
                                Append_MOD_Block1_v0001()
                                Return True
                        End Select
                End Select


            ' Applet_9 accepts versions 1 and 2. Version 2 is version 1 with two fields added at
            ' the end.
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


            ' Applet_10 accepts versions 1 and 2, whose groups differ in size. The same position
            ' in the block therefore holds different fields depending on the version chosen.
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


            ' Applet_11 is in the public view and accepts only version 1, a three-field layout.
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
        ' Reached when no case returned: an applet without a case, a block not handled for that
        ' applet, or a version without a layout.
        Return False
    End Function

    ''' <summary>
    ''' Appends this card's applet identifiers to the inherited _Applets collection, taking the full
    ''' array when _IncludePrivate is True and the public array otherwise. The order of entries is
    ''' the order in which the constructor builds the block and version tables.
    ''' </summary>
    Friend Overrides Sub GetAppletList()
        ' Public array, 8 entries: the full list minus Applet_2, Applet_3 and Applet_4.
        Dim PublicApplet() As AppletIDType = _
        { _
            AppletIDType.Applet_1_MOI, _
             AppletIDType.Applet_5_WVOT, _
         AppletIDType.Applet_6_NHSO, _
         AppletIDType.Applet_7_MOA, _
         AppletIDType.Applet_8_MOD, _
         AppletIDType.Applet_9_NEP, _
         AppletIDType.Applet_10_MOE, _
         AppletIDType.Applet_11_MOI5 _
        }
        ' Full array, 11 entries in ascending applet order, with the three private applets in
        ' their numeric place between Applet_1 and Applet_5.
        Dim AllApplet() As AppletIDType = _
        { _
            AppletIDType.Applet_1_MOI, _
            AppletIDType.Applet_2_MOI2, _
            AppletIDType.Applet_3_MOI3, _
            AppletIDType.Applet_4_MOI4, _
             AppletIDType.Applet_5_WVOT, _
         AppletIDType.Applet_6_NHSO, _
         AppletIDType.Applet_7_MOA, _
         AppletIDType.Applet_8_MOD, _
         AppletIDType.Applet_9_NEP, _
         AppletIDType.Applet_10_MOE, _
         AppletIDType.Applet_11_MOI5 _
        }
        ' AddRange appends to whatever _Applets already holds. The constructor calls this once,
        ' before the loop that reads _Applets.
        _Applets.AddRange(If(_IncludePrivate, AllApplet, PublicApplet))
    End Sub

    ''' <summary>
    ''' Returns the blocks present in one applet, filtered by _IncludePrivate. Applet_1 yields
    ''' Block_1 alone or Block_1 and Block_2; Applet_2 to Applet_4 yield Block_1 or nothing;
    ''' Applet_5 to Applet_11 yield Block_1. An applet matched by no case gets an empty list, which
    ''' would make the constructor store an empty block list and an empty version dictionary for it.
    ''' </summary>
    Friend Overrides Function GetBlockListInApplet(AppletID As AppletIDType) As List(Of BlockIDType)
        ' Built fresh on every call; the constructor stores this list object directly in _Blocks.
        Dim result As New List(Of BlockIDType)
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                Dim PublicBlock() As BlockIDType = _
                { _
                    BlockIDType.Block_1 _
                }
                Dim AllBlock() As BlockIDType = _
                { _
                    BlockIDType.Block_1, _
                    BlockIDType.Block_2 _
                }
                ' With private data the result is {Block_1, Block_2}; otherwise it is {Block_1}.
                result.AddRange(If(_IncludePrivate, AllBlock, PublicBlock))

            Case AppletIDType.Applet_2_MOI2
                ' Returning an empty list here leaves the applet without blocks. The constructor
                ' only asks about Applet_2 to Applet_4 when _IncludePrivate is True, because
                ' GetAppletList leaves them out otherwise.
                If _IncludePrivate Then
                    result.Add(BlockIDType.Block_1)
                End If

            Case AppletIDType.Applet_3_MOI3
                If _IncludePrivate Then
                    result.Add(BlockIDType.Block_1)
                End If

            Case AppletIDType.Applet_4_MOI4
                If _IncludePrivate Then
                    result.Add(BlockIDType.Block_1)
                End If

            Case AppletIDType.Applet_5_WVOT
                ' The remaining applets expose Block_1 whatever _IncludePrivate holds.
                result.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_6_NHSO
                result.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_7_MOA
                result.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_8_MOD
                result.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_9_NEP
                result.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_10_MOE
                result.Add(BlockIDType.Block_1)

            Case AppletIDType.Applet_11_MOI5
                result.Add(BlockIDType.Block_1)

        End Select
        Return result
    End Function

    ''' <summary>
    ''' Builds a table of every block the given applet knows, with its allowed version numbers, then
    ''' indexes that table with BlockID. Unlike GetBlockListInApplet it ignores _IncludePrivate, so
    ''' Applet_1 always reports versions for Block_2. Because the last step uses the dictionary
    ''' indexer, a BlockID missing from the applet's table, or an applet no case matches, raises
    ''' KeyNotFoundException rather than returning an empty list.
    ''' </summary>
    Friend Overrides Function GetBlockVersionListInBlock(AppletID As AppletIDType, BlockID As BlockIDType) As List(Of UShort)
        ' Keyed by block. Applet_1's case adds two entries and every other case adds one.
        Dim result As New Dictionary(Of BlockIDType, UShort())
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                ' Block_1 lists versions 3 and 4, matching the two Block_1 cases for Applet_1 in
                ' SetDataLayout.
                Dim Block1_Versions() As UShort = {3, 4}
                Dim Block2_Versions() As UShort = {3}
                result.Add(BlockIDType.Block_1, Block1_Versions)
                result.Add(BlockIDType.Block_2, Block2_Versions)

            Case AppletIDType.Applet_2_MOI2
                Dim Block1_Versions() As UShort = {3}
                result.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_3_MOI3
                Dim Block1_Versions() As UShort = {3}
                result.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_4_MOI4
                Dim Block1_Versions() As UShort = {3}
                result.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_5_WVOT
                Dim Block1_Versions() As UShort = {2}
                result.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_6_NHSO
                Dim Block1_Versions() As UShort = {2}
                result.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_7_MOA
                Dim Block1_Versions() As UShort = {2}
                result.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_8_MOD
                Dim Block1_Versions() As UShort = {1}
                result.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_9_NEP
                ' Applet_9 and Applet_10 each list versions 1 and 2; every other applet lists a
                ' single version.
                Dim Block1_Versions() As UShort = {1, 2}
                result.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_10_MOE
                Dim Block1_Versions() As UShort = {1, 2}
                result.Add(BlockIDType.Block_1, Block1_Versions)

            Case AppletIDType.Applet_11_MOI5
                Dim Block1_Versions() As UShort = {1}
                result.Add(BlockIDType.Block_1, Block1_Versions)


        End Select
        ' ToList copies the array into a new List, so a caller may change the returned list
        ' without touching this table. For example, Applet_9 with Block_1 returns {1, 2}, while
        ' Applet_5 with Block_2 throws.
        Return result(BlockID).ToList
    End Function

#Region "Datafield layout by Applet"
    ''' <summary>
    ''' Registers the Applet_1 Block_1 version 3 layout of 15 fields. Each field begins where the
    ''' previous one ends, from 4 up to 5927. For example, PID at 4 with length 13 ends at 17, where
    ''' NameTH starts, and the 5120-long ImageFace runs from 377 to 5497.
    ''' </summary>
    Private Sub Append_MOI_Block1_v0003()
        ' This order fixes each field's index in the three parallel lists. Reordering it without
        ' reordering Loc and Len the same way would pair fields with the wrong positions.
        Dim FieldList() As DataField_MOI_Block1_v0003 = _
        { _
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
            DataField_MOI_Block1_v0003.MOI_Block1_v0003_Sign _
        }
        ' Starts at 4, and each entry is the previous entry plus the previous length; for example,
        ' 226 + 20 = 246 places IssuePlace right after DocNo.
        Dim Loc() As UInt32 = _
        { _
             4, _
             17, _
             117, _
             217, _
             225, _
             226, _
             246, _
             346, _
             359, _
             367, _
             375, _
             377, _
             5497, _
             5657, _
             5671 _
        }
        ' Holds as many entries as FieldList and Loc, 15 here. The last, 256, is the length of
        ' MOI_Block1_v0003_Sign, which takes the block from 5671 to 5927.
        Dim Len() As UInt32 = _
        { _
             13, _
             100, _
             100, _
             8, _
             1, _
             20, _
             100, _
             13, _
             8, _
             8, _
             2, _
             5120, _
             160, _
             14, _
             256 _
        }
        ' The call passes applet and block but no version number, so the version is told only by
        ' which enum the field identifiers came from. The arrays go in as lists, with the
        ' identifiers converted to UInteger.
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_1_MOI, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub
    ''' <summary>
    ''' Version 4 of the same block: same 15 slots, same positions and lengths as version 3, but
    ''' with identifiers from the version 4 enum.
    ''' </summary>
    Private Sub Append_MOI_Block1_v0004()
        Dim FieldList() As DataField_MOI_Block1_v0004 = _
        { _
            DataField_MOI_Block1_v0004.PID, _
            DataField_MOI_Block1_v0004.NameTH, _
            DataField_MOI_Block1_v0004.NameEN, _
            DataField_MOI_Block1_v0004.DOB, _
            DataField_MOI_Block1_v0004.Sex, _
            DataField_MOI_Block1_v0004.DocNo, _
            DataField_MOI_Block1_v0004.IssuePlace, _
            DataField_MOI_Block1_v0004.IssueCode, _
            DataField_MOI_Block1_v0004.IssueDate, _
            DataField_MOI_Block1_v0004.ExpireDate, _
            DataField_MOI_Block1_v0004.CardType, _
            DataField_MOI_Block1_v0004.ImageFace, _
            DataField_MOI_Block1_v0004.AddressOnCard, _
            DataField_MOI_Block1_v0004.DocNoFull, _
            DataField_MOI_Block1_v0004.MOI_Block1_v0004_Sign _
        }
        ' Identical to the version 3 positions. The two layouts are separate arrays, so a change
        ' in one is not carried over to the other.
        Dim Loc() As UInt32 = _
        { _
             4, _
             17, _
             117, _
             217, _
             225, _
             226, _
             246, _
             346, _
             359, _
             367, _
             375, _
             377, _
             5497, _
             5657, _
             5671 _
        }
        Dim Len() As UInt32 = _
        { _
             13, _
             100, _
             100, _
             8, _
             1, _
             20, _
             100, _
             13, _
             8, _
             8, _
             2, _
             5120, _
             160, _
             14, _
             256 _
        }
        ' Appended under the same applet and block keys as version 3.
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_1_MOI, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub

    ''' <summary>
    ''' Applet_1 Block_2 version 3: 14 contiguous fields from 4 to 753. HID takes 11 (4 to 15),
    ''' Address takes 160 (15 to 175), and MOI_Block2_v0003_Sign takes 256 from 489 before
    ''' MOI_v0003_Update's 8 at 745.
    ''' </summary>
    Private Sub Append_MOI_Block2_v0003()
        Dim FieldList() As DataField_MOI_Block2_v0003 = _
        { _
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
            DataField_MOI_Block2_v0003.MOI_v0003_Update _
        }
        ' Each start is the previous start plus its length; for example, 481 + 8 = 489 and 489 +
        ' 256 = 745.
        Dim Loc() As UInt32 = _
        { _
             4, _
             15, _
             175, _
             215, _
             235, _
             255, _
             268, _
             348, _
             368, _
             381, _
             461, _
             481, _
             489, _
             745 _
        }
        ' 14 entries, in FieldList order.
        Dim Len() As UInt32 = _
        { _
             11, _
             160, _
             40, _
             20, _
             20, _
             13, _
             80, _
             20, _
             13, _
             80, _
             20, _
             8, _
             256, _
             8 _
        }
        ' Block_2 is the only key that separates this layout from the Block_1 layouts of Applet_1.
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_1_MOI, BlockIDType.Block_2, Loc.ToList, Len.ToList)
    End Sub
    ''' <summary>
    ''' Applet_2 Block_1 version 3: 11 contiguous fields from 4 to 827. The two 150-long entries are
    ''' BornPlace and BornMoveIn, each followed by an 8-long date, and MOI2_Block1_v0003_Sign fills
    ''' 563 to 819 ahead of the 8-long MOI2_Update.
    ''' </summary>
    Private Sub Append_MOI2_Block1_v0003()
        Dim FieldList() As DataField_MOI2_Block1_v0003 = _
        { _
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
            DataField_MOI2_Block1_v0003.MOI2_Update _
        }
        ' For example, BornInfPID at 320 with length 13 ends at 333, where BornInfName begins, and
        ' its 80 more reach 413.
        Dim Loc() As UInt32 = _
        { _
             4, _
             154, _
             162, _
             312, _
             320, _
             333, _
             413, _
             443, _
             483, _
             563, _
             819 _
        }
        Dim Len() As UInt32 = _
        { _
             150, _
             8, _
             150, _
             8, _
             13, _
             80, _
             30, _
             40, _
             80, _
             256, _
             8 _
        }
        ' Keyed by Applet_2, which the applet table contains only when _IncludePrivate is True.
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_2_MOI2, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub

    ''' <summary>
    ''' Applet_3 Block_1 version 3: ten contiguous fields from 4 to 506. Two groups of the same
    ''' shape (number 11, description 40, date 8, name 60) come first, then a 256-long
    ''' MOI3_Block1_v0003_Sign and an 8-long MOI3_Update.
    ''' </summary>
    Private Sub Append_MOI3_Block1_v0003()
        Dim FieldList() As DataField_MOI3_Block1_v0003 = _
        { _
            DataField_MOI3_Block1_v0003.ChangeFNameNo, _
            DataField_MOI3_Block1_v0003.ChangeFNameRCodeDesc, _
            DataField_MOI3_Block1_v0003.ChangeFNameDate, _
            DataField_MOI3_Block1_v0003.ChangeFName, _
            DataField_MOI3_Block1_v0003.ChangeLNameNo, _
            DataField_MOI3_Block1_v0003.ChangeLNameRCodeDesc, _
            DataField_MOI3_Block1_v0003.ChangeLNameDate, _
            DataField_MOI3_Block1_v0003.ChangeLName, _
            DataField_MOI3_Block1_v0003.MOI3_Block1_v0003_Sign, _
            DataField_MOI3_Block1_v0003.MOI3_Update _
        }
        ' The second group starts at 123 = 4 + 11 + 40 + 8 + 60, so each group spans 119 positions
        ' and the second ends at 242.
        Dim Loc() As UInt32 = _
        { _
             4, _
             15, _
             55, _
             63, _
             123, _
             134, _
             174, _
             182, _
             242, _
             498 _
        }
        Dim Len() As UInt32 = _
        { _
             11, _
             40, _
             8, _
             60, _
             11, _
             40, _
             8, _
             60, _
             256, _
             8 _
        }
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_3_MOI3, BlockIDType.Block_1, Loc.ToList, Len.ToList)

    End Sub
    ''' <summary>
    ''' Applet_4 Block_1 version 3: ten contiguous fields from 4 to 507. CoPID (13) and CoName (80)
    ''' are followed by Marry and Divorce groups of date 8, number 15 and description 50, then a
    ''' 256-long MOI4_Block1_v0003_Sign and an 8-long MOI4_Update.
    ''' </summary>
    Private Sub Append_MOI4_Block1_v0003()
        Dim FieldList() As DataField_MOI4_Block1_v0003 = _
        { _
            DataField_MOI4_Block1_v0003.CoPID, _
            DataField_MOI4_Block1_v0003.CoName, _
            DataField_MOI4_Block1_v0003.MarryDate, _
            DataField_MOI4_Block1_v0003.MarryNo, _
            DataField_MOI4_Block1_v0003.MarryRCodeDesc, _
            DataField_MOI4_Block1_v0003.DivorceDate, _
            DataField_MOI4_Block1_v0003.DivorceNo, _
            DataField_MOI4_Block1_v0003.DivorceRCodeDesc, _
            DataField_MOI4_Block1_v0003.MOI4_Block1_v0003_Sign, _
            DataField_MOI4_Block1_v0003.MOI4_Update _
        }
        ' The Marry group sits at 97, 105 and 120 and the Divorce group at 170, 178 and 193; each
        ' group spans 8 + 15 + 50 = 73 positions.
        Dim Loc() As UInt32 = _
        { _
             4, _
             17, _
             97, _
             105, _
             120, _
             170, _
             178, _
             193, _
             243, _
             499 _
        }
        Dim Len() As UInt32 = _
        { _
             13, _
             80, _
             8, _
             15, _
             50, _
             8, _
             15, _
             50, _
             256, _
             8 _
        }
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_4_MOI4, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub

    ''' <summary>
    ''' Applet_5 Block_1 version 2: ten fields and, unlike the other layouts in this class, its
    ''' first field starts at 0 rather than 4. The last four fields are single positions at 27, 28,
    ''' 29 and 30.
    ''' </summary>
    Private Sub Append_WVOT_Block1_v0002()
        Dim FieldList() As DataField_WVOT_Block1_v0002 = _
        { _
            DataField_WVOT_Block1_v0002.WVOT_Level, _
            DataField_WVOT_Block1_v0002.WVOT_No, _
            DataField_WVOT_Block1_v0002.WVOT_JoinWar, _
            DataField_WVOT_Block1_v0002.WVOT_Medal, _
            DataField_WVOT_Block1_v0002.WVOT_Update, _
            DataField_WVOT_Block1_v0002.WVOT_Army, _
            DataField_WVOT_Block1_v0002.WVOT_Salary, _
            DataField_WVOT_Block1_v0002.WVOT_Deform, _
            DataField_WVOT_Block1_v0002.WVOT_PensionNormal, _
            DataField_WVOT_Block1_v0002.WVOT_PensionSpecial _
        }
        ' For example, WVOT_Level at 0 with length 2 puts WVOT_No at 2, which with length 7 ends
        ' at 9, where WVOT_JoinWar starts.
        Dim Loc() As UInt32 = _
        { _
             0, _
             2, _
             9, _
             11, _
             13, _
             25, _
             27, _
             28, _
             29, _
             30 _
        }
        Dim Len() As UInt32 = _
        { _
             2, _
             7, _
             2, _
             2, _
             8, _
             2, _
             1, _
             1, _
             1, _
             1 _
        }
        ' FieldList, Loc and Len each hold 10 entries; Append receives them as three lists of
        ' equal length.
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_5_WVOT, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub
    ''' <summary>
    ''' Applet_6 Block_1 version 2: 18 contiguous fields from 4 to 501, including the
    ''' single-position NHSO_Pay at 324 and NHSO_Change at 349 among the 8-long date fields.
    ''' </summary>
    Private Sub Append_NHSO_Block1_v0002()
        Dim FieldList() As DataField_NHSO_Block1_v0002 = _
        { _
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
            DataField_NHSO_Block1_v0002.NHSO_HMainOPDesc _
        }
        ' For example, NHSO_CardID at 350 with length 15 ends at 365, where the 4-long NHSO_CCCode
        ' begins. The last field, NHSO_HMainOPDesc, takes 80 from 421.
        Dim Loc() As UInt32 = _
        { _
             4, _
             64, _
             164, _
             244, _
             324, _
             325, _
             333, _
             341, _
             349, _
             350, _
             365, _
             369, _
             389, _
             392, _
             394, _
             403, _
             412, _
             421 _
        }
        Dim Len() As UInt32 = _
        { _
             60, _
             100, _
             80, _
             80, _
             1, _
             8, _
             8, _
             8, _
             1, _
             15, _
             4, _
             20, _
             3, _
             2, _
             9, _
             9, _
             9, _
             80 _
        }
        ' 18 entries in each list.
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_6_NHSO, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub
    ''' <summary>
    ''' Applet_7 Block_1 version 2 has 84 fields: nine leading fields from 4 to 55, then ten
    ''' repeated Activity1 groups and five repeated Activity2 groups, all contiguous up to 545.
    ''' Adding or removing a group member means editing FieldList, Loc and Len at the same index.
    ''' </summary>
    Private Sub Append_MOA_Block1_v0002()
        Dim FieldList() As DataField_MOA_Block1_v0002 = _
        { _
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
            DataField_MOA_Block1_v0002.MOA_Activity2_Unit5 _
        }
        ' Activity1 groups start every 40 positions (8 + 8 + 2 + 8 + 1 + 13): group 1 at 55, group
        ' 2 at 95 and group 10 at 415, which ends at 455.
        Dim Loc() As UInt32 = _
        { _
             4, _
             5, _
             17, _
             21, _
             29, _
             30, _
             31, _
             39, _
             47, _
             55, _
             63, _
             71, _
             73, _
             81, _
             82, _
             95, _
             103, _
             111, _
             113, _
             121, _
             122, _
             135, _
             143, _
             151, _
             153, _
             161, _
             162, _
             175, _
             183, _
             191, _
             193, _
             201, _
             202, _
             215, _
             223, _
             231, _
             233, _
             241, _
             242, _
             255, _
             263, _
             271, _
             273, _
             281, _
             282, _
             295, _
             303, _
             311, _
             313, _
             321, _
             322, _
             335, _
             343, _
             351, _
             353, _
             361, _
             362, _
             375, _
             383, _
             391, _
             393, _
             401, _
             402, _
             415, _
             423, _
             431, _
             433, _
             441, _
             442, _
             455, _
             463, _
             471, _
             473, _
             481, _
             489, _
             491, _
             499, _
             507, _
             509, _
             517, _
             525, _
             527, _
             535, _
             543 _
        }
        ' Activity2 groups carry no date, zone or certificate, so each spans 18 positions (8 + 8 +
        ' 2). They start at 455, 473, 491, 509 and 527, and the last Unit ends at 545.
        Dim Len() As UInt32 = _
        { _
             1, _
             12, _
             4, _
             8, _
             1, _
             1, _
             8, _
             8, _
             8, _
             8, _
             8, _
             2, _
             8, _
             1, _
             13, _
             8, _
             8, _
             2, _
             8, _
             1, _
             13, _
             8, _
             8, _
             2, _
             8, _
             1, _
             13, _
             8, _
             8, _
             2, _
             8, _
             1, _
             13, _
             8, _
             8, _
             2, _
             8, _
             1, _
             13, _
             8, _
             8, _
             2, _
             8, _
             1, _
             13, _
             8, _
             8, _
             2, _
             8, _
             1, _
             13, _
             8, _
             8, _
             2, _
             8, _
             1, _
             13, _
             8, _
             8, _
             2, _
             8, _
             1, _
             13, _
             8, _
             8, _
             2, _
             8, _
             1, _
             13, _
             8, _
             8, _
             2, _
             8, _
             8, _
             2, _
             8, _
             8, _
             2, _
             8, _
             8, _
             2, _
             8, _
             8, _
             2 _
        }
        ' 84 entries in each of the three lists.
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_7_MOA, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub
    ''' <summary>
    ''' Applet_8 Block_1 version 1: 31 contiguous fields from 4 to 530. The four address parts after
    ''' MOD_RegisDate take 30 each, starting at 25, 55, 85 and 115. The layout ends with four 8-long
    ''' dates at 490 to 514 and the 8-long MOD_Update at 522.
    ''' </summary>
    Private Sub Append_MOD_Block1_v0001()
        Dim FieldList() As DataField_MOD_Block1_v0001 = _
        { _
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
            DataField_MOD_Block1_v0001.MOD_Update _
        }
        ' For example, MOD_SelectYear at 145 takes 4 and MOD_SelectType takes 1, so
        ' MOD_SelectResult starts at 150.
        Dim Loc() As UInt32 = _
        { _
             4, _
             17, _
             25, _
             55, _
             85, _
             115, _
             145, _
             149, _
             150, _
             180, _
             190, _
             191, _
             195, _
             215, _
             223, _
             231, _
             246, _
             261, _
             274, _
             284, _
             334, _
             384, _
             392, _
             422, _
             430, _
             460, _
             490, _
             498, _
             506, _
             514, _
             522 _
        }
        ' MOD_Unit2_3 and MOD_Unit5 are the two 50-long entries, at 284 and 334.
        Dim Len() As UInt32 = _
        { _
             13, _
             8, _
             30, _
             30, _
             30, _
             30, _
             4, _
             1, _
             30, _
             10, _
             1, _
             4, _
             20, _
             8, _
             8, _
             15, _
             15, _
             13, _
             10, _
             50, _
             50, _
             8, _
             30, _
             8, _
             30, _
             30, _
             8, _
             8, _
             8, _
             8, _
             8 _
        }
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_8_MOD, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub
    ''' <summary>
    ''' Applet_9 Block_1 version 1: 20 contiguous fields from 4 to 193. Six pairs each join a
    ''' single-position NEP_DTn with its description, whose length differs per pair: 11, 25, 27, 29,
    ''' 8 and 11.
    ''' </summary>
    Private Sub Append_NEP_Block1_v0001()
        Dim FieldList() As DataField_NEP_Block1_v0001 = _
        { _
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
            DataField_NEP_Block1_v0001.NEP_BDStatus _
        }
        ' For example, NEP_DT3 at 75 with length 1 puts NEP_DT3Desc at 76, which with length 27
        ' ends at 103.
        Dim Loc() As UInt32 = _
        { _
             4, _
             5, _
             13, _
             21, _
             29, _
             37, _
             38, _
             49, _
             50, _
             75, _
             76, _
             103, _
             104, _
             133, _
             134, _
             142, _
             143, _
             154, _
             167, _
             192 _
        }
        Dim Len() As UInt32 = _
        { _
             1, _
             8, _
             8, _
             8, _
             8, _
             1, _
             11, _
             1, _
             25, _
             1, _
             27, _
             1, _
             29, _
             1, _
             8, _
             1, _
             11, _
             13, _
             25, _
             1 _
        }
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_9_NEP, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub
    ''' <summary>
    ''' Version 2 of the same block repeats all 20 version 1 entries unchanged and appends NEP_DT7
    ''' at 193 (length 1) and NEP_DT7Desc at 194 (length 8), so it ends at 202.
    ''' </summary>
    Private Sub Append_NEP_Block1_v0002()
        Dim FieldList() As DataField_NEP_Block1_v0002 = _
        { _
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
            DataField_NEP_Block1_v0002.NEP_DT7Desc _
        }
        ' The first 20 positions equal those of version 1; only the last two entries are new.
        Dim Loc() As UInt32 = _
        { _
             4, _
             5, _
             13, _
             21, _
             29, _
             37, _
             38, _
             49, _
             50, _
             75, _
             76, _
             103, _
             104, _
             133, _
             134, _
             142, _
             143, _
             154, _
             167, _
             192, _
             193, _
             194 _
        }
        Dim Len() As UInt32 = _
        { _
             1, _
             8, _
             8, _
             8, _
             8, _
             1, _
             11, _
             1, _
             25, _
             1, _
             27, _
             1, _
             29, _
             1, _
             8, _
             1, _
             11, _
             13, _
             25, _
             1, _
             1, _
             8 _
        }
        ' Registered under the same applet and block keys as version 1.
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_9_NEP, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub

    ''' <summary>
    ''' Applet_10 Block_1 version 1: ten groups of MOE_Degree (17), MOE_Faculty (8), MOE_Major (80)
    ''' and MOE_GradDate (8), each spanning 113 positions, then MOE_Update. That makes 41 contiguous
    ''' fields from 4 to 1142.
    ''' </summary>
    Private Sub Append_MOE_Block1_v0001()
        Dim FieldList() As DataField_MOE_Block1_v0001 = _
        { _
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
            DataField_MOE_Block1_v0001.MOE_Update _
        }
        ' Groups start at 4, 117, 230 and so on in steps of 113. Group 10 starts at 1021, and its
        ' MOE_GradDate10 at 1126 ends at 1134, where MOE_Update begins.
        Dim Loc() As UInt32 = _
        { _
             4, _
             21, _
             29, _
             109, _
             117, _
             134, _
             142, _
             222, _
             230, _
             247, _
             255, _
             335, _
             343, _
             360, _
             368, _
             448, _
             456, _
             473, _
             481, _
             561, _
             569, _
             586, _
             594, _
             674, _
             682, _
             699, _
             707, _
             787, _
             795, _
             812, _
             820, _
             900, _
             908, _
             925, _
             933, _
             1013, _
             1021, _
             1038, _
             1046, _
             1126, _
             1134 _
        }
        ' Groups repeat 17, 8, 80, 8; the single 8 at the end is MOE_Update's length.
        Dim Len() As UInt32 = _
        { _
             17, _
             8, _
             80, _
             8, _
             17, _
             8, _
             80, _
             8, _
             17, _
             8, _
             80, _
             8, _
             17, _
             8, _
             80, _
             8, _
             17, _
             8, _
             80, _
             8, _
             17, _
             8, _
             80, _
             8, _
             17, _
             8, _
             80, _
             8, _
             17, _
             8, _
             80, _
             8, _
             17, _
             8, _
             80, _
             8, _
             17, _
             8, _
             80, _
             8, _
             8 _
        }
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_10_MOE, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub
    ''' <summary>
    ''' Version 2 changes the group shape rather than adding to the end: eight groups of Degree 17,
    ''' Faculty 8, Major 50, GPA 4, Graduate 50 and GradDate 8, each spanning 137, then MOE_Update.
    ''' That makes 49 fields from 4 to 1108. Positions drift apart from version 1 early; for
    ''' example, MOE_Degree2 starts at 117 in version 1 but at 141 here.
    ''' </summary>
    Private Sub Append_MOE_Block1_v0002()
        Dim FieldList() As DataField_MOE_Block1_v0002 = _
        { _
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
            DataField_MOE_Block1_v0002.MOE_Update _
        }
        ' For example, group 2 starts at 4 + 137 = 141 and group 8 at 4 + 7 × 137 = 963. Group 8's
        ' MOE_GradDate8 at 1092 ends at 1100, where MOE_Update begins.
        Dim Loc() As UInt32 = _
       { _
            4, _
            21, _
            29, _
            79, _
            83, _
            133, _
            141, _
            158, _
            166, _
            216, _
            220, _
            270, _
            278, _
            295, _
            303, _
            353, _
            357, _
            407, _
            415, _
            432, _
            440, _
            490, _
            494, _
            544, _
            552, _
            569, _
            577, _
            627, _
            631, _
            681, _
            689, _
            706, _
            714, _
            764, _
            768, _
            818, _
            826, _
            843, _
            851, _
            901, _
            905, _
            955, _
            963, _
            980, _
            988, _
            1038, _
            1042, _
            1092, _
            1100 _
       }
        ' Each group repeats 17, 8, 50, 4, 50, 8, and the final 8 is MOE_Update's length.
        Dim Len() As UInt32 = _
        { _
            17, _
            8, _
            50, _
            4, _
            50, _
            8, _
            17, _
            8, _
            50, _
            4, _
            50, _
            8, _
            17, _
            8, _
            50, _
            4, _
            50, _
            8, _
            17, _
            8, _
            50, _
            4, _
            50, _
            8, _
            17, _
            8, _
            50, _
            4, _
            50, _
            8, _
            17, _
            8, _
            50, _
            4, _
            50, _
            8, _
            17, _
            8, _
            50, _
            4, _
            50, _
            8, _
            17, _
            8, _
            50, _
            4, _
            50, _
            8, _
            8 _
        }
        ' Shares the applet and block keys with version 1 even though the two layouts place their
        ' fields differently.
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_10_MOE, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub
    ''' <summary>
    ''' Applet_11 Block_1 version 1: three contiguous fields ending at 183. HID_Public sits at 4
    ''' (length 11), Address_Public at 15 (length 160) and MOI5_Update at 175 (length 8). The first
    ''' two match the start and length of HID and Address in the Applet_1 Block_2 layout.
    ''' </summary>
    Private Sub Append_MOI5_Block1_v0001()
        Dim FieldList() As DataField_MOI5_Block1_v0001 = _
        { _
            DataField_MOI5_Block1_v0001.HID_Public, _
            DataField_MOI5_Block1_v0001.Address_Public, _
            DataField_MOI5_Block1_v0001.MOI5_Update _
        }
        Dim Loc() As UInt32 = _
        { _
             4, _
             15, _
             175 _
        }
        Dim Len() As UInt32 = _
        { _
             11, _
             160, _
             8 _
        }
        ' Keyed by Applet_11, which is in both the public and the full applet arrays.
        _DataDic.Append(New List(Of UInteger)(FieldList), AppletIDType.Applet_11_MOI5, BlockIDType.Block_1, Loc.ToList, Len.ToList)
    End Sub
#End Region

End Class
