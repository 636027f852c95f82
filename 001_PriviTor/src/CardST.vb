''' <summary>ดึง Layout ของบัตร ST</summary>
Public Class CardST
    Inherits BaseCard

    ' Type of Card
    Private Const CARD_TYPE As TypeOfCardType = TypeOfCardType.Type_2_ST

    ' ***************************************************************************************************
    ' Constructors
    ' ***************************************************************************************************

    Public Sub New(ByVal intCardType As Integer)
        ' Defaults blnIncludePrivate to False, so Applet_1_MOI gets only Block_1 and Block_2, and
        ' no Block_3 versions are recorded.
        MyClass.New(intCardType, False)
    End Sub

    ''' <summary>
    ''' Fills the base collections in a fixed order: applets first, then each applet's block list,
    ''' then each block's version list, so each step reads what the step before it stored.
    ''' </summary>
    Public Sub New(ByVal intCardType As Integer, ByVal blnIncludePrivate As Boolean)
        MyBase.New(intCardType)
        ' Checks _TypeOfCard as left by the base constructor; any value other than Type_2_ST
        ' aborts before any list is filled.
        If _TypeOfCard <> TypeOfCardType.Type_2_ST Then
            Throw New Exception("Card Type ไม่ถูกต้อง")
        End If
        ' Must be set before the loop, because GetBlockListInApplet reads _IncludePrivate to
        ' choose between the two-block and three-block lists.
        _IncludePrivate = blnIncludePrivate
        ' Applets
        GetAppletList()
        ' Dictionary.Add on _Blocks and _BlockVersions throws on a repeated key, so _Applets must
        ' hold each applet once.
        For Each pApplet As AppletIDType In _Applets
            ' Blocks
            _Blocks.Add(pApplet, GetBlockListInApplet(pApplet))
            ' Block Versions
            Dim tmpBlockVersions As New Dictionary(Of BlockIDType, List(Of UShort))
            ' Reads back the block list added just above. With _IncludePrivate True, the result
            ' for Applet_1_MOI maps Block_1 to {1, 2}, Block_2 to {1, 2} and Block_3 to {1}.
            For Each pBlock As BlockIDType In _Blocks(pApplet)
                tmpBlockVersions.Add(pBlock, GetBlockVersionListInBlock(pApplet, pBlock))
            Next
            _BlockVersions.Add(pApplet, tmpBlockVersions)
        Next
        ' Data Fields
        _DataDic = New DataFieldDic
    End Sub


    ''' <summary>Data Layout ของบัตร</summary>
    ''' <param name="AppletID">Applet ID</param>
    ''' <param name="BlockID">Block ID</param>
    ''' <param name="BlockVersion">Block Version</param>
    Public Overrides Function SetDataLayout(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType, ByVal BlockVersion As UShort) As Boolean
        ' Walks the applet, then the block, then the version; only five combinations append fields
        ' and return True. Any other input, such as Block_3 version 2 or any applet other than
        ' Applet_1_MOI, drops out of the nested Selects to the final False without touching
        ' _DataDic.
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                Select Case BlockID
                    Case BlockIDType.Block_1
                        Select Case BlockVersion
                            Case 1 : Append_MOI_Block1_v0001() : Return True
                            Case 2 : Append_MOI_Block1_v0002() : Return True
                        End Select
                    Case BlockIDType.Block_2
                        Select Case BlockVersion
                            Case 1 : Append_MOI_Block2_v0001() : Return True
                            Case 2 : Append_MOI_Block2_v0002() : Return True
                        End Select
                    Case BlockIDType.Block_3
                        Select Case BlockVersion
                            Case 1 : Append_MOI_Block3_v0001() : Return True
                        End Select
                End Select
        End Select
        Return False
    End Function

#Region "Layout Function & Used Objects"

    ''' <summary>กำหนด List ของ Applets ที่มีในบัตร</summary>
    Friend Overrides Sub GetAppletList()
        ' Only one applet is listed, and it drives both loops in the constructor.
        _Applets.Add(AppletIDType.Applet_1_MOI)
    End Sub

    ''' <summary>กำหนด List ของ Blocks ที่มีใน Applet</summary>
    ''' <param name="AppletID">Applet ID</param>
    Friend Overrides Function GetBlockListInApplet(ByVal AppletID As AppletIDType) As List(Of BlockIDType)
        Dim rLst As New List(Of BlockIDType)
        ' Any other applet leaves rLst empty, so it gets no blocks and no version entries.
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                Dim arrPublic() As BlockIDType = {BlockIDType.Block_1, BlockIDType.Block_2}
                Dim arrPrivate() As BlockIDType = {BlockIDType.Block_1, BlockIDType.Block_2, BlockIDType.Block_3}
                ' Block_3 is listed only when blnIncludePrivate was True; both arrays start with
                ' the same two blocks in the same order.
                rLst.AddRange(If(_IncludePrivate, arrPrivate, arrPublic))
        End Select
        Return rLst
    End Function

    ''' <summary>กำหนด List ของ Block Versions ที่มีใน Block</summary>
    ''' <param name="AppletID">Applet ID</param>
    ''' <param name="BlockID">Block ID</param>
    Friend Overrides Function GetBlockVersionListInBlock(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType) As List(Of UShort)
        ' The dictionary is rebuilt on every call and is filled only for Applet_1_MOI.
        Dim rDic As New Dictionary(Of BlockIDType, UShort())
        Select Case AppletID
            Case AppletIDType.Applet_1_MOI
                Dim arrBlock1() As UShort = {1, 2}
                Dim arrBlock2() As UShort = {1, 2}
                Dim arrBlock3() As UShort = {1}
                rDic.Add(BlockIDType.Block_1, arrBlock1)
                rDic.Add(BlockIDType.Block_2, arrBlock2)
                rDic.Add(BlockIDType.Block_3, arrBlock3)
        End Select
        ' ToList returns a new list each call. Indexing throws KeyNotFoundException for
        ' Block_None, or for any other applet, whose dictionary stays empty.
        Return rDic(BlockID).ToList
    End Function

    ''' <summary>คำนวณ Data Layout ของบัตร: Applet MOI / Block 1 . Data Layout v0001</summary>
    Private Sub Append_MOI_Block1_v0001()
        ' Field IDs, offsets and sizes are three parallel arrays: entry i of each describes one
        ' field, so all three keep the same length and order (four here).
        Dim arrField() As UInteger = New DataField_MOI_Block1_v0001() { _
            DataField_MOI_Block1_v0001.Address, _
            DataField_MOI_Block1_v0001.FP1Type, _
            DataField_MOI_Block1_v0001.FP2Type, _
            DataField_MOI_Block1_v0001.PIN1Encrypt}
        ' Fields are packed with no gaps: each offset is the previous offset plus its size,
        ' starting at 4. For example, 4 + 150 = 154, and the last field ends the block at 160.
        Dim arrOffset() As UInteger = {4UI, 154UI, 155UI, 156UI}
        Dim arrSize() As UInteger = {150UI, 1UI, 1UI, 4UI}
        ' The arrays are copied into new lists and passed with the applet and block. No version is
        ' passed, so which layout was appended is known only from which method ran.
        _DataDic.Append(New List(Of UInteger)(arrField), AppletIDType.Applet_1_MOI, BlockIDType.Block_1, New List(Of UInteger)(arrOffset), New List(Of UInteger)(arrSize))
    End Sub

    ''' <summary>คำนวณ Data Layout ของบัตร: Applet MOI / Block 1 . Data Layout v0002</summary>
    Private Sub Append_MOI_Block1_v0002()
        ' Version 2 keeps the four fields of version 1 at the same offsets and adds one field.
        Dim arrField() As UInteger = New DataField_MOI_Block1_v0002() { _
            DataField_MOI_Block1_v0002.Address, _
            DataField_MOI_Block1_v0002.FP1Type, _
            DataField_MOI_Block1_v0002.FP2Type, _
            DataField_MOI_Block1_v0002.PIN1Encrypt, _
            DataField_MOI_Block1_v0002.RCode_CardControl}
        ' The added 4-byte field starts at 160, exactly where PIN1Encrypt ended in version 1 (156
        ' + 4), so the block now ends at 164.
        Dim arrOffset() As UInteger = {4UI, 154UI, 155UI, 156UI, 160UI}
        Dim arrSize() As UInteger = {150UI, 1UI, 1UI, 4UI, 4UI}
        _DataDic.Append(New List(Of UInteger)(arrField), AppletIDType.Applet_1_MOI, BlockIDType.Block_1, New List(Of UInteger)(arrOffset), New List(Of UInteger)(arrSize))
    End Sub

    ''' <summary>คำนวณ Data Layout ของบัตร: Applet MOI / Block 2 . Data Layout v0001</summary>
    Private Sub Append_MOI_Block2_v0001()
        Dim arrField() As UInteger = New DataField_MOI_Block2_v0001() { _
            DataField_MOI_Block2_v0001.PID, _
            DataField_MOI_Block2_v0001.NameTH, _
            DataField_MOI_Block2_v0001.NameEN, _
            DataField_MOI_Block2_v0001.DOB, _
            DataField_MOI_Block2_v0001.Sex, _
            DataField_MOI_Block2_v0001.DocNo, _
            DataField_MOI_Block2_v0001.IssuePlace, _
            DataField_MOI_Block2_v0001.IssueCode, _
            DataField_MOI_Block2_v0001.IssueDate, _
            DataField_MOI_Block2_v0001.ExpireDate, _
            DataField_MOI_Block2_v0001.CardType, _
            DataField_MOI_Block2_v0001.ImageFace}
        ' Same packing rule: 4 + 13 = 17, 17 + 100 = 117, and so on up to 377, where the 5120-byte
        ' ImageFace starts and runs to 5497.
        Dim arrOffset() As UInteger = {4UI, 17UI, 117UI, 217UI, 225UI, 226UI, 246UI, 346UI, 359UI, 367UI, 375UI, 377UI}
        Dim arrSize() As UInteger = {13UI, 100UI, 100UI, 8UI, 1UI, 20UI, 100UI, 13UI, 8UI, 8UI, 2UI, 5120UI}
        _DataDic.Append(New List(Of UInteger)(arrField), AppletIDType.Applet_1_MOI, BlockIDType.Block_2, New List(Of UInteger)(arrOffset), New List(Of UInteger)(arrSize))
    End Sub

    ''' <summary>คำนวณ Data Layout ของบัตร: Applet MOI / Block 2 . Data Layout v0002</summary>
    Private Sub Append_MOI_Block2_v0002()
        ' Version 2 inserts CardRound before ImageFace; every earlier field keeps its version 1
        ' offset.
        Dim arrField() As UInteger = New DataField_MOI_Block2_v0002() { _
            DataField_MOI_Block2_v0002.PID, _
            DataField_MOI_Block2_v0002.NameTH, _
            DataField_MOI_Block2_v0002.NameEN, _
            DataField_MOI_Block2_v0002.DOB, _
            DataField_MOI_Block2_v0002.Sex, _
            DataField_MOI_Block2_v0002.DocNo, _
            DataField_MOI_Block2_v0002.IssuePlace, _
            DataField_MOI_Block2_v0002.IssueCode, _
            DataField_MOI_Block2_v0002.IssueDate, _
            DataField_MOI_Block2_v0002.ExpireDate, _
            DataField_MOI_Block2_v0002.CardType, _
            DataField_MOI_Block2_v0002.CardRound, _
            DataField_MOI_Block2_v0002.ImageFace}
        ' CardRound takes the 2 bytes at 377, which moves ImageFace from 377 to 379 and the block
        ' end from 5497 to 5499.
        Dim arrOffset() As UInteger = {4UI, 17UI, 117UI, 217UI, 225UI, 226UI, 246UI, 346UI, 359UI, 367UI, 375UI, 377UI, 379UI}
        Dim arrSize() As UInteger = {13UI, 100UI, 100UI, 8UI, 1UI, 20UI, 100UI, 13UI, 8UI, 8UI, 2UI, 2UI, 5120UI}
        _DataDic.Append(New List(Of UInteger)(arrField), AppletIDType.Applet_1_MOI, BlockIDType.Block_2, New List(Of UInteger)(arrOffset), New List(Of UInteger)(arrSize))
    End Sub

    ''' <summary>คำนวณ Data Layout ของบัตร: Applet MOI / Block 3 . Data Layout v0001</summary>
    Private Sub Append_MOI_Block3_v0001()
        ' Block_3 appears in the block list only when blnIncludePrivate is True. Here 25 fields
        ' each pair with one offset and one size.
        Dim arrField() As UInteger = New DataField_MOI_Block3_v0001() { _
            DataField_MOI_Block3_v0001.NAT, _
            DataField_MOI_Block3_v0001.Religion, _
            DataField_MOI_Block3_v0001.FID, _
            DataField_MOI_Block3_v0001.FaName, _
            DataField_MOI_Block3_v0001.FNAT, _
            DataField_MOI_Block3_v0001.MID, _
            DataField_MOI_Block3_v0001.MaName, _
            DataField_MOI_Block3_v0001.MNAT, _
            DataField_MOI_Block3_v0001.ChangeFNameDate, _
            DataField_MOI_Block3_v0001.ChangeFName, _
            DataField_MOI_Block3_v0001.ChangeLNameDate, _
            DataField_MOI_Block3_v0001.ChangeLName, _
            DataField_MOI_Block3_v0001.CoPID, _
            DataField_MOI_Block3_v0001.CoName, _
            DataField_MOI_Block3_v0001.MarryDate, _
            DataField_MOI_Block3_v0001.MarryNo, _
            DataField_MOI_Block3_v0001.MarryRCodeDesc, _
            DataField_MOI_Block3_v0001.DivorceDate, _
            DataField_MOI_Block3_v0001.DivorceNo, _
            DataField_MOI_Block3_v0001.DivorceRCodeDesc, _
            DataField_MOI_Block3_v0001.BornPlace, _
            DataField_MOI_Block3_v0001.BornDate, _
            DataField_MOI_Block3_v0001.BornMoveIn, _
            DataField_MOI_Block3_v0001.BornMoveInDate, _
            DataField_MOI_Block3_v0001.MOI_v0001_Update}
        ' Packed with no gaps: 4 + 20 = 24, 24 + 20 = 44, and so on through the last field at 961,
        ' which ends the block at 969.
        Dim arrOffset() As UInteger = {4UI, 24UI, 44UI, 57UI, 137UI, 157UI, 170UI, 250UI, 270UI, 278UI, 338UI, 346UI, 406UI, 419UI, 499UI, 507UI, 522UI, 572UI, 580UI, 595UI, 645UI, 795UI, 803UI, 953UI, 961UI}
        Dim arrSize() As UInteger = {20UI, 20UI, 13UI, 80UI, 20UI, 13UI, 80UI, 20UI, 8UI, 60UI, 8UI, 60UI, 13UI, 80UI, 8UI, 15UI, 50UI, 8UI, 15UI, 50UI, 150UI, 8UI, 150UI, 8UI, 8UI}
        _DataDic.Append(New List(Of UInteger)(arrField), AppletIDType.Applet_1_MOI, BlockIDType.Block_3, New List(Of UInteger)(arrOffset), New List(Of UInteger)(arrSize))
    End Sub

#End Region

End Class
