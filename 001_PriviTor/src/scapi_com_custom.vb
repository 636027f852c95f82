''' <summary>
''' Shared constants for the card code. The Short card-type codes from 20 to 32 are the values that
''' DataLayout's constructor selects on; 99 has no case there, so it falls to that constructor's
''' default branch. The fixed hexadecimal AID strings are kept as text. The buffer sizes are used as
''' Short counts. DEBUG1 to DEBUG8 are single-bit powers of two from 1 to 128, so any set of them
''' can be combined with Or into one value that fits in a byte and tested bit by bit.
''' </summary>
Public Module scapi_com_custom

#Region "scapi_com_custom"

    Public Const CARD_UNKNOWN As Short = 20
    Public Const CARD_JCOP_20 As Short = 21
    Public Const CARD_GXP_PROR3 As Short = 22
    Public Const CARD_ST_DP66_A As Short = 23
    Public Const CARD_ST_DP66_B As Short = 24
    Public Const CARD_JCOP_31 As Short = 26
    Public Const CARD_JCOP_241 As Short = 27
    Public Const CARD_KONA26CC As Short = 28
    Public Const CARD_JCOP241R3 As Short = 29
    Public Const CARD_JTOP20IDv2 As Short = 30
    Public Const CARD_JTOP20IDv2L2 As Short = 31
    Public Const CARD_JTOP20IDv2L3 As Short = 32

    Public Const CARD_SAM_SRV As Short = 99

    Public Const CM_AID As String = "434D"
    Public Const BIO_AID As String = "A000000084060000"
    Public Const ACM_AID As String = "A000000084060001"
    Public Const ADM_AID As String = "A000000084060002"
    Public Const MOI_AID As String = "A000000054480001"
    Public Const HTH_AID As String = "A000000054480011"
    Public Const MOI2_AID As String = "A000000054480002"
    Public Const MOI3_AID As String = "A000000054480003"
    Public Const MOI4_AID As String = "A000000054480004"
    Public Const MOI5_AID As String = "A000000054480005"
    Public Const WVOT_AID As String = "A000000054480080"
    Public Const MOD_AID As String = "A000000054480081"
    Public Const MOA_AID As String = "A000000054480082"
    Public Const NHSO_AID As String = "A000000054480083"
    Public Const NEP_AID As String = "A000000054480084"
    Public Const MOE_AID As String = "A000000054480085"

    Public Const BUFSIZE As Short = 5000
    Public Const AID_BUFSIZE As Short = 40
    Public Const CID_BUFSIZE As Short = 40
    Public Const INFO_BUFSIZE As Short = 512

    Public Const DEBUG1 As Short = 1
    Public Const DEBUG2 As Short = 2
    Public Const DEBUG3 As Short = 4
    Public Const DEBUG4 As Short = 8
    Public Const DEBUG5 As Short = 16
    Public Const DEBUG6 As Short = 32
    Public Const DEBUG7 As Short = 64
    Public Const DEBUG8 As Short = 128

#End Region

End Module
