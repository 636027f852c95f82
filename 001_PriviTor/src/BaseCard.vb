''' <summary>
''' Describes a smart card by its type and by the applets, blocks and block versions it exposes. The
''' constructor maps an integer card code to a TypeOfCardType, or rejects the code. AddPrivateLayout
''' then calls the three abstract discovery methods in order: the applet list first, then the blocks
''' in each applet, then the versions in each block. It stores the results in nested dictionaries
''' keyed by applet and then by block. Derived classes supply that discovery and SetDataLayout, and
''' GetAppletIDConst is a shared lookup from an applet value to its fixed hex ID string.
''' </summary>
Public MustInherit Class BaseCard

    Friend _TypeOfCard As TypeOfCardType
    Friend _IncludePrivate As Boolean
    Friend _Applets As System.Collections.Generic.List(Of AppletIDType)
    Friend _Blocks As System.Collections.Generic.Dictionary(Of AppletIDType, System.Collections.Generic.List(Of BlockIDType))
    ''' <summary>
    ''' For each applet, then each block, the list of version numbers; after AddPrivateLayout its
    ''' keys match those of _Blocks.
    ''' </summary>
    Friend _BlockVersions As System.Collections.Generic.Dictionary(Of AppletIDType, System.Collections.Generic.Dictionary(Of BlockIDType, System.Collections.Generic.List(Of UInt16)))
    ''' <summary>
    ''' Nothing in this class assigns this field, so DataLayout returns Nothing until a derived
    ''' class sets it.
    ''' </summary>
    Friend _DataDic As DataFieldDic

    ''' <summary>
    ''' Must fill _Applets, because AddPrivateLayout clears that list just before this call and
    ''' iterates it right after.
    ''' </summary>
    Friend MustOverride Sub GetAppletList()
    Friend MustOverride Function GetBlockListInApplet(AppletID As AppletIDType) As System.Collections.Generic.List(Of BlockIDType)
    Friend MustOverride Function GetBlockVersionListInBlock(AppletID As AppletIDType, BlockID As BlockIDType) As System.Collections.Generic.List(Of UInt16)
    Public MustOverride Function SetDataLayout(AppletID As AppletIDType, BlockID As BlockIDType, BlockVersion As UInt16) As Boolean

    Friend Sub New(intCardType As Integer)

        ' Built once before the Select so that every rejected code throws an exception whose
        ' message includes the offending code.
        Dim ex As Exception = New Exception(String.Format("ไม่สามารถใช้งานบัตรชนิดนี้ได้ (Card Type = {0})", intCardType))
        Select Case intCardType
            Case CARD_UNKNOWN
                Throw ex 'Type_1_Jcop
            Case CARD_JCOP_20
                Throw ex 'Type_1_Jcop
            Case CARD_GXP_PROR3
                Throw ex 'Type_1_Jcop
            Case CARD_ST_DP66_A
                Throw ex 'Type_NonSELLEZO
            Case CARD_ST_DP66_B
                _TypeOfCard = TypeOfCardType.Type_2_ST
            Case CARD_JCOP_31
                _TypeOfCard = TypeOfCardType.Type_3_JCOP31
            Case CARD_JCOP_241
                _TypeOfCard = TypeOfCardType.Type_4_JCOP241
            Case CARD_KONA26CC
                _TypeOfCard = TypeOfCardType.Type_5_KONA26CC
            Case CARD_JCOP241R3
                _TypeOfCard = TypeOfCardType.Type_6_JCOP241R3
            Case CARD_JTOP20IDv2
                _TypeOfCard = TypeOfCardType.Type_7_JTOP20IDv2
            Case CARD_JTOP20IDv2L2
                _TypeOfCard = TypeOfCardType.Type_8_JTOP20IDv2L2
            Case CARD_JTOP20IDv2L3
                _TypeOfCard = TypeOfCardType.Type_9_JTOP20IDv2L3
            ' Codes not matched above are accepted and treated as the newest type rather than
            ' rejected.
            Case Else
                _TypeOfCard = TypeOfCardType.Type_9_JTOP20IDv2L3
        End Select

        _Applets = New System.Collections.Generic.List(Of AppletIDType)
        _Blocks = New System.Collections.Generic.Dictionary(Of AppletIDType, System.Collections.Generic.List(Of BlockIDType))
        _BlockVersions = New System.Collections.Generic.Dictionary(Of AppletIDType, System.Collections.Generic.Dictionary(Of BlockIDType, System.Collections.Generic.List(Of UInt16)))

    End Sub

    Public ReadOnly Property TypeOfCard As TypeOfCardType
        Get
            Return _TypeOfCard
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list, not a copy, so callers see later refreshes and any change they make
    ''' alters this card's state; the two dictionary properties below behave the same way.
    ''' </summary>
    Public ReadOnly Property AppletList As System.Collections.Generic.List(Of AppletIDType)
        Get
            Return _Applets
        End Get
    End Property

    Public ReadOnly Property BlockList As System.Collections.Generic.Dictionary(Of AppletIDType, System.Collections.Generic.List(Of BlockIDType))
        Get
            Return _Blocks
        End Get
    End Property

    Public ReadOnly Property BlockVersionList As System.Collections.Generic.Dictionary(Of AppletIDType, System.Collections.Generic.Dictionary(Of BlockIDType, System.Collections.Generic.List(Of UInt16)))
        Get
            Return _BlockVersions
        End Get
    End Property

    Public ReadOnly Property DataLayout As DataFieldDic
        Get
            Return _DataDic
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the whole layout, and clearing first lets it be called again without duplicate-key
    ''' errors from Dictionary.Add. A duplicate applet from GetAppletList, or a duplicate block
    ''' within one applet, still throws and leaves the collections only partly filled.
    ''' </summary>
    Public Overridable Sub AddPrivateLayout()
        _IncludePrivate = True
        _Applets.Clear()
        _Blocks.Clear()
        _BlockVersions.Clear()

        GetAppletList()
        For Each Applet As AppletIDType In _Applets
            _Blocks.Add(Applet, GetBlockListInApplet(Applet))
            ' A new inner dictionary for each applet keeps each applet's block versions separate,
            ' because the same block ID may occur under several applets.
            Dim dic As New System.Collections.Generic.Dictionary(Of BlockIDType, System.Collections.Generic.List(Of UInt16))
            For Each Block As BlockIDType In _Blocks.Item(Applet)
                dic.Add(Block, GetBlockVersionListInBlock(Applet, Block))
            Next
            _BlockVersions.Add(Applet, dic)
        Next
    End Sub

    ''' <summary>
    ''' Returns a fixed hex ID string for each known applet value; any other value returns a
    ''' placeholder string instead of raising an error.
    ''' </summary>
    Public Shared Function GetAppletIDConst(AppletID As AppletIDType) As String
        Select Case AppletID

            Case AppletIDType.Applet_CM
                Return "434D"

            Case AppletIDType.Applet_ADM
                Return "A000000084060002"

            Case AppletIDType.Applet_1_MOI
                Return "A000000054480001"

            Case AppletIDType.Applet_2_MOI2
                Return "A000000054480002"

            Case AppletIDType.Applet_3_MOI3
                Return "A000000054480003"

            Case AppletIDType.Applet_4_MOI4
                Return "A000000054480004"

            Case AppletIDType.Applet_5_WVOT
                Return "A000000054480080"

            Case AppletIDType.Applet_6_NHSO
                Return "A000000054480083"

            Case AppletIDType.Applet_7_MOA
                Return "A000000054480082"

            Case AppletIDType.Applet_8_MOD
                Return "A000000054480081"

            Case AppletIDType.Applet_9_NEP
                Return "A000000054480084"

            Case AppletIDType.Applet_10_MOE
                Return "A000000054480085"

            Case AppletIDType.Applet_11_MOI5
                Return "A000000054480005"

            Case Else
                Return "A999999999999999"
        End Select
    End Function

End Class
