''' <summary>
''' Groups option flags for PIN entry, live fingerprint display timing, card type acceptance and
''' handling of reversed or unknown cards.
''' </summary>
Public Class Settings
    Public Property UsePINBox As Boolean

    Public Class LiveFP
        Public Property ShowLive As Boolean = True
        Public Property ShowTimeSec As Double = 5
        Public Property WaitTimeSec As Double = 10
        Public Property GetCaptureInfo As Boolean
        Public Property GetImageInfo As Boolean
    End Class
    Public ReadOnly Property FP As New LiveFP

    Public Property AcceptFutureCardType As Boolean

    Public Class WrongCard
        Public Property Reverse As Boolean
        Public Property Unknown As Boolean
    End Class
    ''' <summary>
    ''' Nested groups are read-only and created once, so callers change their members in place.
    ''' </summary>
    Public ReadOnly Property HandleWrongCard As New WrongCard

End Class
