''' <summary>
''' Checks how DataLayout turns a numeric card code into a card type and lists its applets, blocks
''' and block versions. It also checks which versions SetDataLayout accepts and what offsets and
''' sizes it then places. Every test builds fresh layouts, from codes 24 and 26–32 or the CARD_
''' constants. Private parts come either from the third constructor argument or from
''' AddPrivateLayout after construction. The JCOP 2.4.1 layout is compared with the JCOP 3.1 one
''' list by list and field by field.
''' </summary>
Public Class DataLayoutTests

    <Theory>
    <InlineData(24, TypeOfCardType.Type_2_ST)>
    <InlineData(26, TypeOfCardType.Type_3_JCOP31)>
    <InlineData(27, TypeOfCardType.Type_4_JCOP241)>
    <InlineData(28, TypeOfCardType.Type_5_KONA26CC)>
    <InlineData(29, TypeOfCardType.Type_6_JCOP241R3)>
    <InlineData(30, TypeOfCardType.Type_7_JTOP20IDv2)>
    <InlineData(31, TypeOfCardType.Type_8_JTOP20IDv2L2)>
    <InlineData(32, TypeOfCardType.Type_9_JTOP20IDv2L3)>
    Public Sub EachCardCodeGivesItsLayout(code As Integer, expected As TypeOfCardType)
        ' The one-argument constructor leaves out the private parts, yet each accepted type must
        ' still list at least one applet.
        Dim layout As New DataLayout(code)
        Assert.Equal(expected, layout.TypeOfCard)
        Assert.NotEmpty(layout.AppletList)
    End Sub

    <Fact>
    Public Sub RefusedCodesThrowEvenWhenFutureTypesAreAllowed()
        ' Codes 20–23 are refused even when the second argument is True. The message carries the
        ' code, so code 21 gives "(Card Type = 21)".
        For Each code As Integer In {20, 21, 22, 23}
            Dim refused As Integer = code
            Dim ex = Assert.Throws(Of Exception)(Function() New DataLayout(refused, True))
            Assert.Equal(String.Format("ไม่สามารถใช้งานบัตรชนิดนี้ได้ (Card Type = {0})", refused), ex.Message)
        Next
        Assert.Equal("ไม่สามารถใช้งานบัตรชนิดนี้ได้ (Card Type = 2)", Assert.Throws(Of Exception)(Function() New DataLayout(2)).Message)
        ' Code 25 is refused by default but accepted when the second argument is True, and it is
        ' then laid out as Type_9_JTOP20IDv2L3.
        Assert.Throws(Of Exception)(Function() New DataLayout(25, False))
        Assert.Equal(TypeOfCardType.Type_9_JTOP20IDv2L3, New DataLayout(25, True).TypeOfCard)
    End Sub

    <Fact>
    Public Sub SetDataLayoutPlacesEachField()
        ' A new layout places no field, so DataLayout(field) gives Nothing until SetDataLayout
        ' succeeds.
        Dim layout As New DataLayout(CARD_JTOP20IDv2L3)
        Assert.Null(layout.DataLayout(DataFieldType.PID))
        ' Version 9 has no table for MOI block 1 and leaves the fields unplaced. Version 3 places
        ' them: PID at 4, straight after a four-character version, and AddressOnCard at 5497
        ' (&H1579) for 160 bytes.
        Assert.False(layout.SetDataLayout(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, 9))
        Assert.True(layout.SetDataLayout(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, 3))
        Dim field As DataField = layout.DataLayout(DataFieldType.AddressOnCard)
        Assert.Equal(AppletIDType.Applet_1_MOI, field.AppletID)
        Assert.Equal(BlockIDType.Block_1, field.BlockID)
        Assert.Equal(5497UI, field.DataOffset)
        Assert.Equal(160UI, field.DataSize)
        Assert.Equal(4UI, layout.DataLayout(DataFieldType.PID).DataOffset)
    End Sub

    <Fact>
    Public Sub PrivatePartsAreListedOnlyWhenAsked()
        ' Without private parts, JCOP 3.1 lists no MOI2 applet and only block 1 in MOI.
        ' AddPrivateLayout adds MOI2 and MOI block 2, whose only version is 3.
        Dim layout As New DataLayout(CARD_JCOP_31)
        Assert.DoesNotContain(AppletIDType.Applet_2_MOI2, layout.AppletList)
        Assert.Equal(New BlockIDType() {BlockIDType.Block_1}, layout.BlockList(AppletIDType.Applet_1_MOI).ToArray())
        layout.AddPrivateLayout()
        Assert.Contains(AppletIDType.Applet_2_MOI2, layout.AppletList)
        Assert.Equal(New BlockIDType() {BlockIDType.Block_1, BlockIDType.Block_2}, layout.BlockList(AppletIDType.Applet_1_MOI).ToArray())
        Assert.Equal(New UShort() {3}, layout.BlockVersionList(AppletIDType.Applet_1_MOI)(BlockIDType.Block_2))
        ' Adding the private parts later must give the same applet list as asking for them at
        ' construction.
        Dim full As New DataLayout(CARD_JCOP_31, False, True)
        Assert.Equal(full.AppletList, layout.AppletList)
    End Sub

    <Fact>
    Public Sub JCOP241SharesTheJCOP31Layout()
        ' Both list sets must match with and without private parts.
        For Each includePrivate As Boolean In {False, True}
            Dim jcop241 As New DataLayout(CARD_JCOP_241, False, includePrivate)
            Dim jcop31 As New DataLayout(CARD_JCOP_31, False, includePrivate)
            Assert.Equal(jcop31.AppletList, jcop241.AppletList)
            Assert.Equal(jcop31.BlockList, jcop241.BlockList)
            Assert.Equal(jcop31.BlockVersionList, jcop241.BlockVersionList)
        Next
        ' Each applet, block and version listed with private parts is then set on fresh layouts of
        ' both cards.
        Dim a As New DataLayout(CARD_JCOP_241)
        a.AddPrivateLayout()
        For Each applet In a.BlockVersionList
            For Each block In applet.Value
                For Each version As UShort In block.Value
                    ' Fresh layouts for each version keep every comparison independent of earlier
                    ' SetDataLayout calls.
                    Dim x As New DataLayout(CARD_JCOP_241), y As New DataLayout(CARD_JCOP_31)
                    Assert.True(x.SetDataLayout(applet.Key, block.Key, version))
                    Assert.True(y.SetDataLayout(applet.Key, block.Key, version))
                    For Each id As DataFieldType In [Enum].GetValues(GetType(DataFieldType))
                        ' ?. gives Nothing for a field the version does not place, so both cards
                        ' must also leave the same fields unplaced.
                        Assert.Equal(y.DataLayout(id)?.DataOffset, x.DataLayout(id)?.DataOffset)
                        Assert.Equal(y.DataLayout(id)?.DataSize, x.DataLayout(id)?.DataSize)
                    Next
                Next
            Next
        Next
    End Sub

    <Fact>
    Public Sub EveryLayoutSetDataLayoutKnowsIsListed()
        ' For versions 0–15, SetDataLayout on a layout built without private parts must succeed
        ' exactly when the version is listed with them. Private blocks are therefore accepted
        ' before AddPrivateLayout. Versions above 15 are not checked.
        For Each code As Integer In {24, 26, 27, 28, 29, 30, 31, 32}
            Dim layout As New DataLayout(code, False, True)
            For Each applet In layout.BlockVersionList
                For Each block In applet.Value
                    For version As UShort = 0 To 15
                        ' The message names card, applet, block and version, so a failure shows
                        ' which combination broke.
                        Assert.True(block.Value.Contains(version) = New DataLayout(code).SetDataLayout(applet.Key, block.Key, version),
                                    String.Format("card {0} {1} {2} version {3}", code, applet.Key, block.Key, version))
                    Next
                Next
            Next
        Next
    End Sub

    <Fact>
    Public Sub AppletIDConstGivesTheAID()
        ' GetAppletIDConst gives the AID as hex text, and Applet_None still gives a full AID
        ' rather than an empty string.
        Dim layout As New DataLayout(CARD_JTOP20IDv2L3)
        Assert.Equal("434D", layout.GetAppletIDConst(AppletIDType.Applet_CM))
        Assert.Equal(MOI_AID, layout.GetAppletIDConst(AppletIDType.Applet_1_MOI))
        Assert.Equal("A999999999999999", layout.GetAppletIDConst(AppletIDType.Applet_None))
    End Sub

End Class
