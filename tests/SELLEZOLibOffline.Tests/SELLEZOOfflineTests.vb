<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit builds a new instance for each test, so each test gets its own empty reader directory,
''' which Dispose removes.
''' </summary>
Public Class SELLEZOOfflineTests
    Implements IDisposable

    ''' <summary>
    ''' The Card helper writes its file under this reader name, and ReaderCase maps the name to
    ''' ReaderType.Precise.
    ''' </summary>
    Private Const Precise As String = "Precise Biometrics Precise 250 MC 0"
    ''' <summary>
    ''' Card-file keys for an applet are its AID followed by ".state", or by "." and a block index
    ''' for that block's contents.
    ''' </summary>
    Private Const MOI As String = "A000000054480001"
    ''' <summary>
    ''' This message is expected for a missing card and also for reversed and unknown cards.
    ''' </summary>
    Private Const NoCardMsg As String = "ไม่พบบัตรสมาร์ทการ์ดในเครื่องอ่านบัตร"
    Private Const CannotReadMsg As String = "ไม่สามารถอ่านข้อมูลบนบัตรได้"
    ''' <summary>
    ''' A random folder under the temp path keeps one test's reader files out of another's.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(_dir)
        ' SCAPI_READERS is process-wide, so the assembly attribute turns off parallel tests. Each
        ' file in the folder is one reader, named by its file name.
        Environment.SetEnvironmentVariable("SCAPI_READERS", _dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete also removes the reader files that the tests wrote.
        Directory.Delete(_dir, True)
    End Sub

    ''' <summary>
    ''' Writes a reader's card file: a type 32 card authorizing by PIN 1234 with MOI block 1 (v0003),
    ''' WVOT and NHSO blocks, and the right PIN typed and the right fingers laid. A change "key=value"
    ''' replaces a line, "-key" drops it.
    ''' </summary>
    Private Sub Card(ParamArray changes As String())
        ' Changes are applied over the defaults written in WriteReader.
        WriteReader(Precise, changes)
    End Sub

    Private Sub WriteReader(name As String, ParamArray changes As String())
        ' The block starts with the version "0003" at 0–3, followed by the PID at 4–16 and the
        ' name from 17. PadRight(&HD9) puts the DOB at 217, and PadRight(&H1579 - &HD9) puts the
        ' address at 5497, the offset that version 3 places AddressOnCard at. PadRight pads with
        ' spaces, which is why names and addresses are trimmed after reading.
        Dim moiBlock1 As String = ("0003" & "1234567890123" & "Somchai#Jaidee").PadRight(&HD9) & "25300101".PadRight(&H1579 - &HD9) & "99 Moo 1#Bangkok"
        ' A state of 8 reads as operational and 128 as locked in the tests below.
        Dim lines As New Dictionary(Of String, String) From {
            {"card", "inserted"}, {"type", "32"}, {"atr", "3B7896000029A0"}, {"cid", "0102030405060708"},
            {"laser", "JT0123456789"}, {"version", "0100"}, {"authorize", "PIN"}, {"pin", "1234"}, {"tries", "3"},
            {"fp1", "RIGHT-THUMB"}, {"fp2", "LEFT-THUMB"}, {"key", "0123456789ABCDEF"},
            {"434D.state", "8"}, {"A000000084060002.state", "8"}, {MOI & ".state", "8"}, {MOI & ".0", moiBlock1},
            {"A000000054480002.state", "8"}, {"A000000054480002.0", "0003"},
            {"A000000054480080.state", "8"}, {"A000000054480080.0", "WVOT".PadRight(21) & "x1y2"},
            {"A000000054480083.state", "8"}, {"A000000054480083.0", "V2.0"},
            {"typed_pin", "1234"}, {"finger.0", "RIGHT-THUMB"}, {"finger.1", "LEFT-THUMB"}}
        For Each change As String In changes
            ' The key is the text before the first "=", and the value is everything after it. So
            ' "typed_pin=" stores an empty value and values may themselves hold "=". Removing an
            ' absent key is no error, since Dictionary.Remove just returns False.
            If change.StartsWith("-") Then lines.Remove(change.Substring(1)) Else lines(change.Split("="c)(0)) = change.Substring(change.IndexOf("="c) + 1)
        Next
        ' WriteAllLines replaces any earlier file for this reader, so each Card call starts from
        ' the defaults again.
        File.WriteAllLines(Path.Combine(_dir, name), lines.Select(Function(p) p.Key & "=" & p.Value))
    End Sub

    Private Function CardLine(key As String) As String
        ' Reads back what a session wrote into the card file, such as the remaining tries or a new
        ' PIN. First throws if the key is gone.
        Return File.ReadAllLines(Path.Combine(_dir, Precise)).First(Function(l) l.StartsWith(key & "="))
    End Function

    ''' <summary>
    ''' Asserting the open here lets each test start from an open card.
    ''' </summary>
    Private Shared Function Opened(Optional settings As Settings = Nothing) As ISMCOffline
        Dim api As ISMCOffline = SELLEZOOffline.NewInstance(settings)
        Assert.True(api.Open_Reader())
        Return api
    End Function

    ''' <summary>
    ''' Get_Authorize_PIN2 must come before Verify, which otherwise throws.
    ''' </summary>
    Private Shared Function Authorized(Optional settings As Settings = Nothing) As ISMCOffline
        Dim api As ISMCOffline = Opened(settings)
        Assert.True(api.Get_Authorize_PIN2())
        Return api
    End Function

    ''' <summary>
    ''' The capture test relies on GetCaptureInfo and GetImageInfo to receive the FPCaptureInfo and
    ''' FPImageInfo events.
    ''' </summary>
    Private Shared Function FPSettings() As Settings
        Dim s As New Settings
        s.FP.ShowTimeSec = 0
        s.FP.WaitTimeSec = 2
        s.FP.GetCaptureInfo = True
        s.FP.GetImageInfo = True
        Return s
    End Function

    <Fact>
    Public Sub ReadsTheCardAsACallerDoes()
        ' Runs the same call order as the example program, against the default card file.
        Card()
        Using api As ISMCOffline = SELLEZOOffline.NewInstance()
            Assert.True(api.List_Reader())
            api.ReaderSelectedIndex = 0
            Assert.True(api.Open_Reader())
            Assert.True(api.Get_Card_Info())
            Assert.True(api.Get_Authorize_PIN2())
            Assert.True(api.Verify(ShareDataType.Share_MOI))
            Dim version As UShort
            Assert.True(api.GetBlockVersion(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, version))
            Assert.True(api.SetDataLayout(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, version))
            Dim pid As String = "", name As String = "", dob As String = "", address As String = ""
            Assert.True(api.Read_Data(DataFieldType.PID, pid))
            Assert.True(api.Read_Data(DataFieldType.NameTH, name))
            Assert.True(api.Read_Data(DataFieldType.DOB, dob))
            Assert.True(api.Read_Data(DataFieldType.AddressOnCard, address))
            ' PID and DOB fill their fields exactly. Name and address come back padded, so only
            ' they are trimmed.
            Assert.Equal({"1234567890123", "Somchai#Jaidee", "25300101", "99 Moo 1#Bangkok"}, {pid, name.Trim(), dob, address.Trim()})
            api.Close_Reader()
        End Using
    End Sub

    <Fact>
    Public Sub ListReaderNamesTheReadersAndTheirCase()
        Using api As SELLEZOOffline = DirectCast(SELLEZOOffline.NewInstance(), SELLEZOOffline)
            ' With no reader files, List_Reader returns False yet leaves ErrorStatus Nothing and
            ' ReaderCount 0.
            Assert.False(api.List_Reader())
            Assert.Null(api.ErrorStatus)
            Assert.Equal(0, api.ReaderCount)
            WriteReader("iris BCR100T 0", "type=30")
            WriteReader("ACS ACR39U 0", "type=24")
            Card()
            Assert.True(api.List_Reader())
            ' The list order is not the writing order: ACS, then the Precise reader, then iris.
            Assert.Equal({"ACS ACR39U 0", Precise, "iris BCR100T 0"}, Enumerable.Range(0, api.ReaderCount).Select(Function(i) api.ReaderList(i)))
            Dim cases As New List(Of ReaderType)
            ' Index -1 is accepted and gives ReaderType.Unknown, while 3, past the last reader,
            ' throws on assignment.
            For i As Integer = -1 To 2
                api.ReaderSelectedIndex = i
                cases.Add(api.ReaderCase)
            Next
            Assert.Equal({ReaderType.Unknown, ReaderType.Other, ReaderType.Precise, ReaderType.IRIS}, cases.ToArray())
            Assert.Throws(Of Exception)(Sub() api.ReaderSelectedIndex = 3)
            For i As Integer = 0 To 2
                api.ReaderSelectedIndex = i
                ' Opening a reader keeps the case that its name gave. The last reader opened is
                ' the iris one, whose file says type=30.
                Assert.True(api.Open_Reader())
                Assert.Equal(cases(i + 1), api.ReaderCase)
            Next
            Assert.Equal(30, api.CardType)
        End Using
    End Sub

    <Fact>
    Public Sub OpenReaderGivesTheCardTypeAndItsLayout()
        Card()
        Using api As ISMCOffline = Opened()
            ' Type 32 maps to Type_9_JTOP20IDv2L3, and MOI2 stays unlisted until a Verify shares
            ' MOI.
            Assert.Equal(32, api.CardType)
            Assert.Equal(TypeOfCardType.Type_9_JTOP20IDv2L3, api.DataLayout.TypeOfCard)
            Assert.DoesNotContain(AppletIDType.Applet_2_MOI2, api.DataLayout.AppletList)
        End Using
        Card("type=20")
        Using api As ISMCOffline = SELLEZOOffline.NewInstance()
            ' With default settings, a refused type makes Open_Reader throw instead of returning
            ' False.
            Assert.Throws(Of Exception)(Function() api.Open_Reader())
        End Using
    End Sub

    <Fact>
    Public Sub WrongCardsAreReported()
        Dim handled As New Settings
        handled.HandleWrongCard.Reverse = True
        handled.HandleWrongCard.Unknown = True
        ' A reversed card with HandleWrongCard.Reverse set gives rc SMCLIB_FAILED and code
        ' SMCLIB_REVERSE_CARD, and CardType stays 0.
        Card("card=reversed")
        Using api As ISMCOffline = SELLEZOOffline.NewInstance(handled)
            Assert.False(api.Open_Reader())
            Assert.Equal({SELLEZOErrorExt.SMCLIB_FAILED, SELLEZOErrorExt.SMCLIB_REVERSE_CARD}, {CInt(api.ErrorStatus.rc), api.ErrorStatus.code})
            Assert.Equal(NoCardMsg, api.ErrorStatus.GetErrorMsg())
            Assert.Equal(0, api.CardType)
        End Using
        Using api As ISMCOffline = SELLEZOOffline.NewInstance()
            ' Without those settings, the same card gives rc -2 and the SCard message with the
            ' code in hex.
            Assert.False(api.Open_Reader())
            Assert.Equal(-2S, api.ErrorStatus.rc)
            Assert.Equal("SCard error : [code=0x" & api.ErrorStatus.code.ToString("X") & "]", api.ErrorStatus.GetErrorMsg())
        End Using
        ' An empty reader gives code 2002.
        Card("card=none")
        Using api As ISMCOffline = SELLEZOOffline.NewInstance()
            Assert.False(api.Open_Reader())
            Assert.Equal(2002, api.ErrorStatus.code)
            Assert.Equal(NoCardMsg, api.ErrorStatus.GetErrorMsg())
        End Using
        ' With HandleWrongCard.Unknown set, type 20 opens even though DataLayout refuses code 20.
        ' The failure surfaces later as SMCLIB_UNKNOWN_CARD, from Get_Card_Info and from raw reads
        ' alike.
        WriteReader(Precise, "type=20", "-434D.state", "-A000000084060002.state", "-" & MOI & ".state", "-" & MOI & ".0")
        Using api As ISMCOffline = Opened(handled)
            Assert.Equal(20, api.CardType)
            Assert.False(api.Get_Card_Info())
            Assert.Equal({SELLEZOErrorExt.SMCLIB_FAILED, SELLEZOErrorExt.SMCLIB_UNKNOWN_CARD}, {CInt(api.ErrorStatus.rc), api.ErrorStatus.code})
            Assert.Equal(NoCardMsg, api.ErrorStatus.GetErrorMsg())
            Dim text As String = ""
            Assert.False(api.Read_Data(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, 0, 4, text))
            Assert.Equal(SELLEZOErrorExt.SMCLIB_UNKNOWN_CARD, api.ErrorStatus.code)
        End Using
    End Sub

    <Fact>
    Public Sub GetCardInfoGivesTheCID()
        Card()
        Using api As ISMCOffline = Opened()
            Assert.True(api.Get_Card_Info())
            ' CID is the card file's cid line as written.
            Assert.Equal("0102030405060708", api.CID)
        End Using
    End Sub

    <Fact>
    Public Sub GetAuthorizePIN2GivesTheMethodLaserAndCardLock()
        Card()
        Using api As ISMCOffline = Authorized()
            ' AuthorizeCase follows the authorize line, and ADM's state comes from
            ' A000000084060002.state.
            Assert.Equal(AuthorizeType.Authorize_PIN, api.AuthorizeCase)
            Assert.Equal("JT0123456789", api.LaserNo)
            Assert.Equal(AppletStateType.State_Operational, api.AppletState(AppletIDType.Applet_ADM))
        End Using
        Card("authorize=FP", "A000000084060002.state=128")
        Using api As ISMCOffline = Opened()
            ' Check_Card_Lock alone, with no Get_Authorize_PIN2, already fills AuthorizeCase and
            ' ADM's state.
            Assert.True(api.Check_Card_Lock())
            Assert.Equal(AuthorizeType.Authorize_FP, api.AuthorizeCase)
            Assert.Equal(AppletStateType.State_Locked, api.AppletState(AppletIDType.Applet_ADM))
        End Using
    End Sub

    <Fact>
    Public Sub CheckAppletLockGivesTheAppletState()
        Card(MOI & ".state=128")
        Using api As ISMCOffline = Opened()
            ' MOA has no state line in the card file. Check_Applet_Lock then returns False with
            ' code 1101, and the second pass shows a repeat call gives the same result.
            Assert.True(api.Check_Applet_Lock(AppletIDType.Applet_1_MOI))
            Assert.Equal(AppletStateType.State_Locked, api.AppletState(AppletIDType.Applet_1_MOI))
            For i As Integer = 1 To 2
                Assert.False(api.Check_Applet_Lock(AppletIDType.Applet_7_MOA))
                Assert.Equal(1101, api.ErrorStatus.code)
                Assert.Equal(CannotReadMsg, api.ErrorStatus.GetErrorMsg())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ReadDataRawByFieldAndBlockVersions()
        Card()
        Using api As ISMCOffline = Opened()
            Dim text As String = ""
            ' A raw read of 13 bytes at offset 4 returns the PID, matching the offset that version
            ' 3 places PID at.
            Assert.True(api.Read_Data(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, 4, 13, text))
            Assert.Equal("1234567890123", text)
            Dim version As UShort
            Assert.True(api.GetBlockVersion(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, version))
            ' "0003" at the block start reads as version 3.
            Assert.Equal(3US, version)
            Assert.False(api.SetDataLayout(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, 9))
            Assert.True(api.SetDataLayout(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, version))
            Assert.True(api.Read_Data(DataFieldType.DOB, text))
            Assert.Equal("25300101", text)
            ' WVOT's version sits at offset 21; text there that is no number counts as version 1.
            Assert.True(api.GetBlockVersion(AppletIDType.Applet_5_WVOT, BlockIDType.Block_1, version))
            Assert.Equal(1US, version)
            ' The NHSO block holds "V2.0", and GetBlockVersion fails on it with
            ' SMCLIB_CANNOT_READ_BLOCK_VERSION.
            Assert.False(api.GetBlockVersion(AppletIDType.Applet_6_NHSO, BlockIDType.Block_1, version))
            Assert.Equal({SELLEZOErrorExt.SMCLIB_FAILED, SELLEZOErrorExt.SMCLIB_CANNOT_READ_BLOCK_VERSION}, {CInt(api.ErrorStatus.rc), api.ErrorStatus.code})
            Assert.Equal(CannotReadMsg, api.ErrorStatus.GetErrorMsg())
            ' An applet missing from the layout (MOI2 before Verify) or an unlisted block (MOI
            ' block 2) throws instead of returning False.
            Assert.Equal("ไม่มี Applet นี้ใบบัตร", Assert.Throws(Of Exception)(Function() api.Read_Data(AppletIDType.Applet_2_MOI2, BlockIDType.Block_1, 0, 4, text)).Message)
            Assert.Equal("ไม่มี Block นี้ใบบัตร", Assert.Throws(Of Exception)(Function() api.Read_Data(AppletIDType.Applet_1_MOI, BlockIDType.Block_2, 0, 4, text)).Message)
        End Using
    End Sub

    <Fact>
    Public Sub VerifyByPINAddsThePrivateLayoutAfterSharingMOI()
        Card()
        Using api As ISMCOffline = Opened()
            ' Verify before Get_Authorize_PIN2 throws. After it, Share_None verifies but leaves
            ' out MOI2, and Share_MOI adds it.
            Assert.Equal("ไม่ได้ตรวจสอบสิทธิในบัตรก่อนการตรวจสอบสิทธิ", Assert.Throws(Of Exception)(Function() api.Verify(ShareDataType.Share_MOI)).Message)
            Assert.True(api.Get_Authorize_PIN2())
            Assert.True(api.Verify(ShareDataType.Share_None))
            Assert.Equal(VerifyStatusType.Verify_0_OK, api.VerifyStatus)
            Assert.DoesNotContain(AppletIDType.Applet_2_MOI2, api.DataLayout.AppletList)
            Assert.True(api.Verify(ShareDataType.Share_MOI))
            Assert.Contains(AppletIDType.Applet_2_MOI2, api.DataLayout.AppletList)
            Dim text As String = ""
            Assert.True(api.Read_Data(AppletIDType.Applet_2_MOI2, BlockIDType.Block_1, 0, 4, text))
            Assert.Equal("0003", text)
        End Using
    End Sub

    <Fact>
    Public Sub VerifyByPINFailures()
        ' A wrong PIN brings the tries down from 3 to 2, and that count is written back to the
        ' card file.
        Card("typed_pin=9999")
        Using api As ISMCOffline = Authorized()
            Assert.False(api.Verify(ShareDataType.Share_MOI))
            Assert.Equal(VerifyStatusType.Verify_1_Fail, api.VerifyStatus)
            Assert.Equal(2, api.TryRemain)
            Assert.Equal("รหัสลับไม่ถูกต้อง (เหลือสิทธิ 2 ครั้ง)", api.ErrorStatus.GetErrorMsg())
            Assert.DoesNotContain(AppletIDType.Applet_2_MOI2, api.DataLayout.AppletList)
        End Using
        Assert.Equal("tries=2", CardLine("tries"))
        ' No tries left gives Verify_4_PIN_Lock, and an empty typed PIN gives Verify_2_Cancel.
        Card("tries=0")
        Using api As ISMCOffline = Authorized()
            Assert.False(api.Verify(ShareDataType.Share_MOI))
            Assert.Equal(VerifyStatusType.Verify_4_PIN_Lock, api.VerifyStatus)
            Assert.Equal("รหัสลับถูกล๊อค", api.ErrorStatus.GetErrorMsg())
        End Using
        Card("typed_pin=")
        Using api As ISMCOffline = Authorized()
            Assert.False(api.Verify(ShareDataType.Share_MOI))
            Assert.Equal(VerifyStatusType.Verify_2_Cancel, api.VerifyStatus)
        End Using
    End Sub

    <Fact>
    Public Sub VerifyThroughAPINBox()
        ' The typed PIN is wrong and only the box holds the right one. So with a PIN box, Verify
        ' takes the PIN from box1, not the typed one.
        Card("typed_pin=9999", "pinbox.box1=1234")
#Disable Warning BC40000
        ' BC40000 is the obsolete-member warning this constructor raises.
        Using api As New SELLEZOOffline(blnUsePINBox:=True)
#Enable Warning BC40000
            Assert.True(api.Open_Reader())
            Assert.True(api.Get_Authorize_PIN2())
            api.SetPINBoxObjectID("box1")
            Assert.True(api.Verify(ShareDataType.Share_MOI))
            Assert.Equal(VerifyStatusType.Verify_0_OK, api.VerifyStatus)
        End Using
    End Sub

    <Theory>
    <InlineData(FPOptionType.Option_1, "finger.1=NOSE")>
    <InlineData(FPOptionType.Option_2, "finger.0=NOSE")>
    <InlineData(FPOptionType.Option_1_2, "finger.2=NOSE")>
    Public Sub VerifyByFingerprint(fpOption As FPOptionType, fingerNotAskedFor As String)
        ' The spoiled finger shows which fingers each option checks. Option_1 passes with finger 1
        ' wrong, Option_2 passes with finger 0 wrong, and Option_1_2 passes with finger 2 wrong,
        ' so it checks only 0 and 1.
        Card("authorize=FP", fingerNotAskedFor)
        Using api As ISMCOffline = Authorized()
            api.SetFPOption(fpOption)
            Assert.True(api.Verify(ShareDataType.Share_MOI))
            Assert.Equal(VerifyStatusType.Verify_0_OK, api.VerifyStatus)
            Assert.True(api.Get_MatchStatus())
            Assert.Contains(AppletIDType.Applet_2_MOI2, api.DataLayout.AppletList)
        End Using
    End Sub

    <Fact>
    Public Sub VerifyByFingerprintFailures()
        ' Verify throws until SetFPOption is called. With finger 1 wrong, Option_1_2 then fails
        ' with Verify_1_Fail, and Get_MatchStatus is False.
        Card("authorize=FP", "finger.1=RIGHT-THUMB")
        Using api As ISMCOffline = Authorized()
            Assert.Equal("ไม่ได้กำหนดนิ้วที่ต้องการตรวจสอบ", Assert.Throws(Of Exception)(Function() api.Verify(ShareDataType.Share_None)).Message)
            api.SetFPOption(FPOptionType.Option_1_2)
            Assert.False(api.Verify(ShareDataType.Share_None))
            Assert.Equal(VerifyStatusType.Verify_1_Fail, api.VerifyStatus)
            Assert.False(api.Get_MatchStatus())
        End Using
        ' An empty finger gives Verify_3_Error, rc -6, and a message built from GetPBErrText of
        ' the code.
        Card("authorize=FP", "finger.0=")
        Using api As ISMCOffline = Authorized()
            api.SetFPOption(FPOptionType.Option_1)
            Assert.False(api.Verify(ShareDataType.Share_None))
            Assert.Equal(VerifyStatusType.Verify_3_Error, api.VerifyStatus)
            Assert.Equal(-6S, api.ErrorStatus.rc)
            Assert.Equal("PRECISE BIO API error : [" & New SELLEZOLibrary.SELLEZOException().GetPBErrText(api.ErrorStatus.code) & "]", api.ErrorStatus.GetErrorMsg())
        End Using
    End Sub

    <Fact>
    Public Sub CaptureImageShowsTheLiveFingerprint()
        Card("authorize=FP")
        Dim imageInfo As Integer() = Nothing
        Dim present As New List(Of Boolean)
        ' The box must hold an image after Verify. Image size and DPI must be positive, and one
        ' capture event must report a finger present.
        Using api As ISMCOffline = Authorized(FPSettings()), box As New System.Windows.Forms.PictureBox()
            AddHandler api.FPImageInfo, Sub(w, h, dpi, size) imageInfo = {w, h, dpi, size}
            AddHandler api.FPCaptureInfo, Sub(p, remain, condition, quality) present.Add(p)
            api.SetFPControl(box)
            api.SetFPOption(FPOptionType.Option_1)
            Assert.True(api.Verify(ShareDataType.Share_None))
            Assert.NotNull(box.Image)
            Assert.True(imageInfo(0) > 0 AndAlso imageInfo(1) > 0 AndAlso imageInfo(2) > 0)
            Assert.Equal({True}, present)
        End Using
    End Sub

    <Fact>
    Public Sub ChangePINTypedOrThroughPINBoxes()
        ' The new PIN is written to the card file. Two different new PINs give
        ' Verify_5_PIN_Not_Match.
        Card("typed_new_pin=5678", "typed_new_pin_again=5678")
        Using api As ISMCOffline = Authorized()
            Assert.True(api.Change_PIN())
            Assert.Equal(VerifyStatusType.Verify_0_OK, api.VerifyStatus)
        End Using
        Assert.Equal("pin=5678", CardLine("pin"))
        Card("typed_new_pin=5678", "typed_new_pin_again=8765")
        Using api As ISMCOffline = Authorized()
            Assert.False(api.Change_PIN())
            Assert.Equal(VerifyStatusType.Verify_5_PIN_Not_Match, api.VerifyStatus)
        End Using
        ' A wrong current PIN fails like Verify does, dropping to 2 tries with the same message.
        Card("typed_pin=9999", "typed_new_pin=5678", "typed_new_pin_again=5678")
        Using api As ISMCOffline = Authorized()
            Assert.False(api.Change_PIN())
            Assert.Equal({VerifyStatusType.Verify_1_Fail, 2}, {CObj(api.VerifyStatus), api.TryRemain})
            Assert.Equal("รหัสลับไม่ถูกต้อง (เหลือสิทธิ 2 ครั้ง)", api.ErrorStatus.GetErrorMsg())
        End Using
        ' UsePINBox can also come from Settings. The three box IDs are for the current PIN and the
        ' new PIN given twice.
        Card("pinbox.cur=1234", "pinbox.new1=4321", "pinbox.new2=4321")
        Dim s As New Settings With {.UsePINBox = True}
        Using api As ISMCOffline = Authorized(s)
            api.SetPINBoxObjectID("cur", "new1", "new2")
            Assert.True(api.Change_PIN())
        End Using
        Assert.Equal("pin=4321", CardLine("pin"))
    End Sub

    <Fact>
    Public Sub SwitchAuthorizeNeedsAVerifiedHolder()
        Card()
        Using api As ISMCOffline = Authorized()
            ' Switching fails until the holder is verified, and afterwards Get_Authorize_PIN2
            ' reports FP.
            Assert.False(api.Switch_Authorize())
            Assert.Equal("SCAPI error : [SECURITY STATUS NOT SATISFIED]", api.ErrorStatus.GetErrorMsg())
            Assert.True(api.Verify(ShareDataType.Share_None))
            Assert.True(api.Switch_Authorize())
            Assert.True(api.Get_Authorize_PIN2())
            Assert.Equal(AuthorizeType.Authorize_FP, api.AuthorizeCase)
        End Using
    End Sub

    <Fact>
    Public Sub CloseReaderAndDisposeEndTheSession()
        Card()
        Dim api As ISMCOffline = Opened()
        ' After Close_Reader, calls fail with SCAPI code 2003 until Open_Reader runs again.
        api.Close_Reader()
        Assert.False(api.Get_Card_Info())
        Assert.Equal("SCAPI error : [" & New SELLEZOLibrary.SELLEZOException().GetSCAPIErrText(2003) & "]", api.ErrorStatus.GetErrorMsg())
        Assert.True(api.Open_Reader())
        ' Dispose can be called twice. A new instance that never opened fails with the same code
        ' 2003.
        api.Dispose()
        api.Dispose()
        Using other As ISMCOffline = SELLEZOOffline.NewInstance()
            Assert.False(other.Get_Card_Info())
            Assert.Equal(2003, other.ErrorStatus.code)
        End Using
    End Sub
End Class
