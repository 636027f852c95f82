' Reads an ID card offline: lists the readers, opens the one chosen by index (the first
' argument, 0 by default), verifies the holder by PIN and prints a few MOI fields. A reversed or
' unknown card is reported through ErrorStatus.
Module Program
    ''' <summary>
    ''' Main returns 1 at the first call that fails and 0 only when every step succeeds. The calls
    ''' run in the order the tests also use: list, open, card info, authorize, verify, block
    ''' version, layout, and then field reads.
    ''' </summary>
    Function Main(args As String()) As Integer
        Dim settings As New Settings
        ' With both flags set, a reversed card makes Open_Reader return False with code
        ' SMCLIB_REVERSE_CARD, and an unrefused type with no known applets opens but fails later
        ' with SMCLIB_UNKNOWN_CARD. Main then reports either case through Failed.
        settings.HandleWrongCard.Reverse = True
        settings.HandleWrongCard.Unknown = True
        Using card As ISMCOffline = SELLEZOOffline.NewInstance(settings)
            If Not card.List_Reader() Then Return Failed(card, "List_Reader")
            For i As Integer = 0 To card.ReaderCount - 1
                ' ReaderList is reached through the concrete SELLEZOOffline, so this cast holds
                ' only while NewInstance returns that class.
                Console.WriteLine("Reader {0}: {1}", i, DirectCast(card, SELLEZOOffline).ReaderList(i))
            Next
            ' Integer.Parse throws on a non-numeric argument. An index past the last reader throws
            ' when it is assigned, not when Open_Reader runs.
            card.ReaderSelectedIndex = If(args.Length > 0, Integer.Parse(args(0)), 0)
            If Not card.Open_Reader() Then Return Failed(card, "Open_Reader")
            Console.WriteLine("Card type: {0}", card.CardType)
            If Not card.Get_Card_Info() Then Return Failed(card, "Get_Card_Info")
            Console.WriteLine("CID: {0}", card.CID)
            Console.WriteLine("Applets: {0}", String.Join(", ", card.DataLayout.AppletList))
            If Not card.Get_Authorize_PIN2() Then Return Failed(card, "Get_Authorize_PIN2")
            Console.WriteLine("Authorize: {0}, laser: {1}", card.AuthorizeCase, card.LaserNo)
            If Not card.Verify(ShareDataType.Share_MOI) Then Return Failed(card, "Verify")
            Console.WriteLine("Verify: {0}", card.VerifyStatus)

            Dim version As UShort
            ' The version read here picks the field table. SetDataLayout returns False for a
            ' version it has no table for, such as 9 for MOI block 1, and fields cannot be read by
            ' DataFieldType until it succeeds.
            If Not card.GetBlockVersion(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, version) Then Return Failed(card, "GetBlockVersion")
            If Not card.SetDataLayout(AppletIDType.Applet_1_MOI, BlockIDType.Block_1, version) Then
                Console.WriteLine("MOI block 1 version {0} is not known", version)
                Return 1
            End If
            For Each field As DataFieldType In {DataFieldType.PID, DataFieldType.NameTH, DataFieldType.DOB, DataFieldType.AddressOnCard}
                Dim text As String = ""
                If Not card.Read_Data(field, text) Then Return Failed(card, "Read_Data " & field.ToString())
                ' Name and address are padded with spaces to their fixed size, so Trim is needed
                ' to print them cleanly.
                Console.WriteLine("{0}: {1}", field, text.Trim())
            Next
            card.Close_Reader()
        End Using
        Return 0
    End Function

    Private Function Failed(card As ISMCOffline, what As String) As Integer
        ' List_Reader can fail with ErrorStatus left Nothing (no readers at all), so an empty
        ' message is printed then.
        Console.WriteLine("{0} failed: {1}", what, If(card.ErrorStatus Is Nothing, "", card.ErrorStatus.GetErrorMsg()))
        Return 1
    End Function
End Module
