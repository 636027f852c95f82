''' <summary>
''' Layout tables for card type Type_4_JCOP241. The JCOP 2.4.1 card holds the same applets, blocks,
''' block versions and field tables as the JCOP 3.1 card, so this class shares the lists and the
''' field layout of a CardJCOP31 and hands every lookup to it.
''' </summary>
Public Class CardJCOP241
    Inherits BaseCard

    ''' <summary>
    ''' This is the only card type this class accepts. Any other makes the constructor throw before
    ''' any applet or block list is built.
    ''' </summary>
    Private Const CARD_TYPE As TypeOfCardType = TypeOfCardType.Type_4_JCOP241
    Private _JCOP31 As CardJCOP31

    Public Sub New(ByVal intCardType As Integer)
        Me.New(intCardType, False)
    End Sub
    Public Sub New(ByVal intCardType As Integer, ByVal blnIncludePrivate As Boolean)
        MyBase.New(intCardType)

        'Validation
        If _TypeOfCard <> CARD_TYPE Then Throw New Exception("Card Type ไม่ถูกต้อง")

        _IncludePrivate = blnIncludePrivate
        _JCOP31 = New CardJCOP31(CARD_JCOP_31, blnIncludePrivate)
        _Applets = _JCOP31._Applets
        _Blocks = _JCOP31._Blocks
        _BlockVersions = _JCOP31._BlockVersions
        _DataDic = _JCOP31._DataDic
    End Sub

    Public Overrides Function SetDataLayout(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType, ByVal BlockVersion As UInt16) As Boolean
        Return _JCOP31.SetDataLayout(AppletID, BlockID, BlockVersion)
    End Function
    Friend Overrides Sub GetAppletList()
        _JCOP31._IncludePrivate = _IncludePrivate
        _JCOP31.GetAppletList()
    End Sub
    Friend Overrides Function GetBlockListInApplet(ByVal AppletID As AppletIDType) As List(Of BlockIDType)
        Return _JCOP31.GetBlockListInApplet(AppletID)
    End Function
    Friend Overrides Function GetBlockVersionListInBlock(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType) As List(Of UShort)
        Return _JCOP31.GetBlockVersionListInBlock(AppletID, BlockID)
    End Function

End Class
