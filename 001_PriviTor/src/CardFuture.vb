''' <summary>
''' Restricts a JTOP20IDv2L3 card to codes whose resolved card type is Type_9, so any other type
''' throws during construction.
''' </summary>
Public Class CardFuture
    Inherits CardJTOP20IDv2L3

    Private Const CARD_TYPE As TypeOfCardType = TypeOfCardType.Type_9_JTOP20IDv2L3

    Public Sub New(intCardType As Integer)
        MyClass.New(intCardType, False)
    End Sub

    Public Sub New(intCardType As Integer, blnIncludePrivate As Boolean)
        MyBase.New(intCardType, blnIncludePrivate)
        If _TypeOfCard <> CARD_TYPE Then Throw New Exception("Card Type ไม่ถูกต้อง")

    End Sub

End Class
