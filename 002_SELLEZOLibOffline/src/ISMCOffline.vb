' Declares the disposable interface for an offline reader client, grouping read-only state
' properties, Boolean-returning operations, two capture events, data-layout accessors and an error
' status. Every method either returns only a Boolean or is a Sub, so any other result can come
' back only through ByRef parameters, the state properties, the events or ErrorStatus.
Imports PriviTor

Public Interface ISMCOffline
    Inherits IDisposable

#Region "Parameters"

    ReadOnly Property Settings() As Settings
    ReadOnly Property ReaderCount() As Integer
    ''' <summary>
    ''' This is the only settable property; every other property is read-only.
    ''' </summary>
    Property ReaderSelectedIndex() As Integer
    ReadOnly Property ReaderCase() As ReaderType
    ReadOnly Property CardType() As Integer
    ReadOnly Property CID() As String
    ReadOnly Property AuthorizeCase() As AuthorizeType
    ReadOnly Property LaserNo() As String
    ''' <summary>
    ''' Takes an AppletID, so each applet reports its own AppletStateType value.
    ''' </summary>
    ReadOnly Property AppletState(ByVal AppletID As AppletIDType) As AppletStateType
    ReadOnly Property TryRemain() As Integer
    ReadOnly Property VerifyStatus() As VerifyStatusType

#End Region

#Region "Methods"

    Function List_Reader() As Boolean
    Function Open_Reader() As Boolean
    Function Get_Card_Info() As Boolean
    Function Select_Applet(ByVal AppletID As AppletIDType) As Boolean
    ''' <summary>
    ''' This overload addresses raw bytes by applet, block, offset and length, while the other names
    ''' a field; both return text through strDataOutput.
    ''' </summary>
    Function Read_Data(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType, ByVal intDataOffset As UInt32, ByVal intDataLength As UInt32, ByRef strDataOutput As String) As Boolean
    Function Read_Data(ByVal DataFieldID As DataFieldType, ByRef strDataOutput As String) As Boolean
    Function Get_Authorize_PIN2() As Boolean
    Function Verify(ByVal ShareDataCase As ShareDataType) As Boolean
    Function Get_MatchStatus() As Boolean
    Function Capture_Image() As Boolean
    Function Switch_Authorize() As Boolean
    Function Change_PIN() As Boolean
    Function Check_Card_Lock() As Boolean
    Function Check_Applet_Lock(ByVal AppletID As AppletIDType) As Boolean
    Sub Close_Reader()
    Sub SetPINBoxObjectID(ByVal strPINBoxObjID As String)
    Sub SetPINBoxObjectID(ByVal strPINBoxObjID As String, ByVal strPINBoxObjIDNew1 As String, ByVal strPINBoxObjIDNew2 As String)
    Sub SetFPOption(ByVal FPOption As FPOptionType)
    ''' <summary>
    ''' Ties the interface to Windows Forms, since callers must pass a PictureBox.
    ''' </summary>
    Sub SetFPControl(ByVal PictureBoxControl As System.Windows.Forms.PictureBox)

#End Region

#Region "Events"

    ''' <summary>
    ''' Both events pass only integers and a Boolean, with no image buffer.
    ''' </summary>
    Event FPImageInfo(ByVal intWidthPX As Integer, ByVal intHeightPX As Integer, ByVal intResolutionDPI As Integer, ByVal intImageSize As Integer)
    Event FPCaptureInfo(ByVal blnPresent As Boolean, ByVal intDirection As Integer, ByVal intCondition As Integer, ByVal intImageQuality As Integer)

#End Region

#Region "Data Layout"

    ReadOnly Property DataLayout() As PriviTor.DataLayout
    ''' <summary>
    ''' The version comes back through ByRef shtBlockVersion, in the same UInt16 form that
    ''' SetDataLayout takes.
    ''' </summary>
    Function GetBlockVersion(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType, ByRef shtBlockVersion As UInt16) As Boolean
    Function SetDataLayout(ByVal AppletID As AppletIDType, ByVal BlockID As BlockIDType, ByVal shtBlockVersion As UInt16) As Boolean

#End Region

#Region "Error Status"

    ReadOnly Property ErrorStatus() As SELLEZOErrorExt
#End Region

End Interface
