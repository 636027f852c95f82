''' <summary>
''' DataField is an immutable record of where one data item lives: its applet, block, byte offset
''' and size. DataFieldDic keys these records by numeric field ID. Append fills the dictionary in
''' bulk from parallel lists, and the default property looks a record up by DataFieldType.
''' </summary>
Public Class DataField
    Private _AppletID As AppletIDType
    Private _BlockID As BlockIDType
    Private _DataOffset As UInt32
    Private _DataSize As UInt32

    Public Sub New(AppletID As AppletIDType, BlockID As BlockIDType, DataOffset As UInt32, DataSize As UInt32)
        _AppletID = AppletID
        _BlockID = BlockID
        _DataOffset = DataOffset
        _DataSize = DataSize
    End Sub

    Public ReadOnly Property AppletID As AppletIDType
        Get
            Return _AppletID
        End Get
    End Property
    Public ReadOnly Property BlockID As BlockIDType
        Get
            Return _BlockID
        End Get
    End Property
    Public ReadOnly Property DataOffset As UInt32
        Get
            Return _DataOffset
        End Get
    End Property
    Public ReadOnly Property DataSize As UInt32
        Get
            Return _DataSize
        End Get
    End Property
End Class

Public Class DataFieldDic

    ''' <summary>
    ''' Keyed by UInt32 rather than DataFieldType, so both Append and the indexer convert to the
    ''' same numeric key.
    ''' </summary>
    Private _dfDic As Dictionary(Of UInt32, DataField)

    Public Sub New()
        _dfDic = New Dictionary(Of UInt32, DataField)
    End Sub

    Default ReadOnly Property DataField(DataFieldID As DataFieldType) As DataField
        Get
            ' A missing ID gives Nothing instead of a KeyNotFoundException, so callers must check
            ' the result.
            Dim df As DataField = Nothing
            If _dfDic.ContainsKey(CUInt(DataFieldID)) Then
                df = _dfDic(CUInt(DataFieldID))
            End If
            Return df
        End Get
    End Property

    ''' <summary>
    ''' The three lists run in parallel by index, and every field added in one call shares the same
    ''' applet and block. For example, IDs {1,2}, offsets {0,13} and sizes {13,4} add field 1 at
    ''' offset 0 with size 13 and field 2 at offset 13 with size 4.
    ''' </summary>
    Friend Sub Append(DataFieldID As List(Of UInt32), AppletID As AppletIDType, BlockID As BlockIDType, DataOffset As List(Of UInt32), DataSize As List(Of UInt32))
        If DataFieldID.Count <> DataOffset.Count Then Throw New Exception("จำนวนข้อมูลใน List ไม่เท่ากัน")
        If DataFieldID.Count <> DataSize.Count Then Throw New Exception("จำนวนข้อมูลใน List ไม่เท่ากัน")

        For i As Integer = 0 To DataFieldID.Count - 1
            ' A field ID already in the dictionary makes Add throw partway through, leaving the
            ' earlier entries from this call in place.
            _dfDic.Add(DataFieldID(i), New DataField(AppletID, BlockID, DataOffset(i), DataSize(i)))
        Next
    End Sub

End Class
