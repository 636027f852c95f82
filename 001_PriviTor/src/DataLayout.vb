''' <summary>
''' Wraps one BaseCard layout object, chosen in the constructor by card-type number, and forwards
''' every property and call to it. The three constructors differ only in the flags they pass on;
''' both flags default to False. The exception is built before the Select, but it is thrown only for
''' the four explicitly rejected codes (20 to 23), or for an unmatched code when
''' blnAllowFutureCardType is False. The eight other codes with their own case each build a matching
''' subclass that receives blnIncludePrivate. For example, 24 builds a CardST, while 99 has no case,
''' so it becomes a CardFuture only when future types are allowed. Callers construct first, then
''' call SetDataLayout for each applet, block and version they need (it returns False when the
''' combination is unsupported), and read DataLayout last. GetAppletIDConst is shared on BaseCard
''' and needs no card instance.
''' </summary>
Public Class DataLayout

    Private _CardLayout As BaseCard

    Public ReadOnly Property TypeOfCard() As TypeOfCardType
        Get
            Return _CardLayout.TypeOfCard
        End Get
    End Property
    Public ReadOnly Property AppletList() As List(Of AppletIDType)
        Get
            Return _CardLayout.AppletList
        End Get
    End Property
    Public ReadOnly Property BlockList() As Dictionary(Of AppletIDType, List(Of BlockIDType))
        Get
            Return _CardLayout.BlockList
        End Get
    End Property
    Public ReadOnly Property BlockVersionList() As Dictionary(Of AppletIDType, Dictionary(Of BlockIDType, List(Of UInt16)))
        Get
            Return _CardLayout.BlockVersionList
        End Get
    End Property
    Public ReadOnly Property DataLayout() As DataFieldDic
        Get
            Return _CardLayout.DataLayout
        End Get
    End Property
    Public Function SetDataLayout(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType, ByVal BlockVersion As UInt16) As Boolean
        Return _CardLayout.SetDataLayout(AppletID, BlockID, BlockVersion)
    End Function
    Public Sub AddPrivateLayout()
        _CardLayout.AddPrivateLayout()
    End Sub
    Public Function GetAppletIDConst(ByVal AppletID As AppletIDType) As String
        Return BaseCard.GetAppletIDConst(AppletID)
    End Function

    Public Sub New(ByVal intCardType As Integer)
        MyClass.New(intCardType, False, False)
    End Sub
    Public Sub New(ByVal intCardType As Integer, ByVal blnAllowFutureCardType As Boolean)
        MyClass.New(intCardType, blnAllowFutureCardType, False)
    End Sub
    Public Sub New(ByVal intCardType As Integer, ByVal blnAllowFutureCardType As Boolean, ByVal blnIncludePrivate As Boolean)

        Dim NewException As New Exception( _
             String.Format("ไม่สามารถใช้งานบัตรชนิดนี้ได้ (Card Type = {0})", intCardType))

        Select Case intCardType

            Case CARD_UNKNOWN
                Throw NewException

            Case CARD_JCOP_20
                Throw NewException

            Case CARD_GXP_PROR3
                Throw NewException

            Case CARD_ST_DP66_A
                Throw NewException

            Case CARD_ST_DP66_B
                _CardLayout = New CardST(intCardType, blnIncludePrivate)

            Case CARD_JCOP_31
                _CardLayout = New CardJCOP31(intCardType, blnIncludePrivate)

            Case CARD_JCOP_241
                _CardLayout = New CardJCOP241(intCardType, blnIncludePrivate)

            Case CARD_KONA26CC
                _CardLayout = New CardKONA26CC(intCardType, blnIncludePrivate)


            Case CARD_JCOP241R3
                _CardLayout = New CardJCOP241R3(intCardType, blnIncludePrivate)


            Case CARD_JTOP20IDv2
                _CardLayout = New CardJTOP20IDv2(intCardType, blnIncludePrivate)


            Case CARD_JTOP20IDv2L2
                _CardLayout = New CardJTOP20IDv2L2(intCardType, blnIncludePrivate)

            Case CARD_JTOP20IDv2L3
                _CardLayout = New CardJTOP20IDv2L3(intCardType, blnIncludePrivate)

                ' Default
            Case Else
                If blnAllowFutureCardType Then
                    _CardLayout = New CardFuture(intCardType, blnIncludePrivate)
                Else
                    Throw NewException
                End If

        End Select
    End Sub
End Class
