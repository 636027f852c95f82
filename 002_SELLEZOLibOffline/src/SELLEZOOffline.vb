' Wraps a smart-card reader session behind the ISMCOffline interface for reading cards offline.
' Each card command goes to the SCAPI_COM, SCAPI_OPE, SCAPI_MOC and SCAPI_UTILS layers, and a
' nonzero return code becomes a SELLEZOErrorExt exposed through ErrorStatus. A session runs in
' order: List_Reader fills the reader names, ReaderSelectedIndex picks one, Open_Reader connects
' and builds the card's DataLayout and applet-state table, then Get_Card_Info, Get_Authorize_PIN2
' and Verify come before Read_Data pulls data by applet, block, offset and length. Verify follows
' the authorization case read from the card and runs either a PIN check or a fingerprint check,
' which can show a live preview and raise progress events. Select_Applet remembers the last
' selected applet so repeated reads skip redundant selects, and Close_Reader or Dispose ends the
' session.
Option Strict On
Option Explicit On 
Option Infer Off

Imports System.Drawing
Imports System.Windows.Forms
Imports RNDOffline

Public Class SELLEZOOffline
	Implements IDisposable
    Implements ISMCOffline

#Region "Property,Data"
    Private _Settings As Settings

    ''' <summary>
    ''' True only between a successful Open_Reader and Close_Reader. Open_Reader and Dispose read it
    ''' to decide whether to close the reader first.
    ''' </summary>
    Private _OpenReaderStatus As Boolean

    ''' <summary>
    ''' Applet last selected on the card. Applet_None means nothing is known to be selected, so the
    ''' next Select_Applet always sends a select.
    ''' </summary>
    Private _CurrentApplet As PriviTor.AppletIDType
    ''' <summary>
    ''' Per-applet lock state, filled by Get_Authorize_PIN2 and Check_Applet_Lock. It is created
    ''' anew by Open_Reader, so it is Nothing before the first open.
    ''' </summary>
    Private _AppletState As Dictionary(Of PriviTor.AppletIDType, AppletStateType)

    ''' <summary>
    ''' Set from the card by Get_Authorize_PIN2. Verify uses it to choose between the PIN and
    ''' fingerprint paths.
    ''' </summary>
    Private _AuthCase As AuthorizeType
    Private _CardType As Integer
    Private _DataLayout As PriviTor.DataLayout
    Private _CID As String
    Private _LaserNo As String
    Private _PINBoxObjID As String
    ''' <summary>
    ''' Two entries: index 0 and index 1 hold the two new-PIN object IDs passed to Change_PIN_OBJ.
    ''' </summary>
    Private _PINBoxObjIDNew() As String = New String(1) {}
    Private _FPOption As FPOptionType

	Private _PictureBoxControl As PictureBox

    Private _ReaderList() As String
    Private _ReaderIndex As Integer
    Private _ReaderCase As ReaderType

    ''' <summary>
    ''' Remaining PIN attempts. It is written only on a failed PIN call: the count for err_code
    ''' 1001, otherwise 0. A success leaves the previous value.
    ''' </summary>
    Private _TryRemain As Integer
    Private _VerifyStatus As VerifyStatusType
    Protected _MatchStatus As MatchStatusType
    ''' <summary>
    ''' Return code and error code of the latest native call. The methods share these fields and
    ''' read them right after each call.
    ''' </summary>
    Private _rc As Short
    Private _err_code As Integer
    ''' <summary>
    ''' Cleared at the start of List_Reader, Open_Reader, Read_Data and the other card operations,
    ''' so after a failure it describes the call that failed.
    ''' </summary>
    Private _error As SELLEZOErrorExt

#End Region

#Region "Constructor"

    <Obsolete("เปลี่ยนไปใช้ Method NewInstance() แทน")>
    Public Sub New(Optional ByVal blnUsePINBox As Boolean = False, _
                    Optional ByVal blnShowLiveFP As Boolean = True, _
                    Optional ByVal dblShowLiveFPTimeSec As Double = 5, _
                    Optional ByVal dblWaitLiveFPTimeSec As Double = 10, _
                    Optional ByVal blnGetCaptureInfo As Boolean = False, _
				    Optional ByVal blnGetImageInfo As Boolean = False)
        ' Chains to the Settings constructor with a fresh Settings object and then overwrites its
        ' PIN-box and fingerprint values with the arguments.
        Me.New(New Settings)
        With _Settings
            .UsePINBox = blnUsePINBox
            .FP.ShowLive = blnShowLiveFP
            .FP.ShowTimeSec = dblShowLiveFPTimeSec
            .FP.WaitTimeSec = dblWaitLiveFPTimeSec
            .FP.GetCaptureInfo = blnGetCaptureInfo
            .FP.GetImageInfo = blnGetImageInfo
        End With
    End Sub

    Protected Sub New(settings As Settings)
        ' A Nothing argument gets default Settings, so _Settings is never Nothing after
        ' construction.
        _Settings = If(settings, New Settings)
        _OpenReaderStatus = False
        _CurrentApplet = PriviTor.AppletIDType.Applet_None
        ' An index of -1 means no reader is selected. Open_Reader then passes an empty reader
        ' name.
        _ReaderIndex = -1
        _ReaderCase = ReaderType.Unknown
        _AuthCase = AuthorizeType.Authorize_None
        _FPOption = FPOptionType.Option_None
        _VerifyStatus = VerifyStatusType.Verify_None
        _MatchStatus = MatchStatusType.Match_None
    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean = False

    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The disposedValue guard makes a second Dispose do nothing.
        If Not Me.disposedValue Then
            Console.WriteLine("#<----- Dispose()")
            If (disposing) Then
            End If
            ' The reader session is closed whether disposal came from Dispose or from elsewhere.
            If _OpenReaderStatus Then Me.Close_Reader()
            _AppletState = Nothing
            _DataLayout = Nothing
            _PINBoxObjIDNew = Nothing
            _PictureBoxControl = Nothing
            _ReaderList = Nothing
            _error = Nothing
            Console.WriteLine("#-----> Dispose() [OK]")
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Visual Basic code added by Visual Basic .NET to correctly implement the Disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

#Region "Methods Of Class"

    Public Shared Function NewInstance() As ISMCOffline
        ' DirectCast types the Nothing as Settings, so the protected Settings constructor is
        ' chosen rather than the public one with optional Boolean arguments.
        Return New SELLEZOOffline(DirectCast(Nothing, Settings))
    End Function

    Public Shared Function NewInstance(settings As Settings) As ISMCOffline
        Return New SELLEZOOffline(settings)
    End Function
#End Region

    ReadOnly Property Settings As Settings Implements ISMCOffline.Settings
        Get
            Return _Settings
        End Get
    End Property

    ReadOnly Property AppletState(ByVal AppletID As PriviTor.AppletIDType) As AppletStateType Implements ISMCOffline.AppletState
        Get
            ' Uses the Dictionary indexer, so an applet with no recorded state throws
            ' KeyNotFoundException.
            Return _AppletState(AppletID)
        End Get
    End Property

    ReadOnly Property AuthorizeCase() As AuthorizeType Implements ISMCOffline.AuthorizeCase
        Get
            Return _AuthCase
        End Get
    End Property

    ReadOnly Property CardType() As Integer Implements ISMCOffline.CardType
        Get
            Return _CardType
        End Get
    End Property

    ReadOnly Property CID() As String Implements ISMCOffline.CID
        Get
            Return _CID
        End Get
    End Property

	ReadOnly Property DataLayout() As PriviTor.DataLayout Implements ISMCOffline.DataLayout
		Get
			Return _DataLayout
		End Get
	End Property

    <Obsolete("เปลี่ยนไปใช้ Property Settings.FP.GetCaptureInfo แทน")>
    Public Property GetCaptureInfo As Boolean
        Get
            Return _Settings.FP.GetCaptureInfo
        End Get
        Set(value As Boolean)
            _Settings.FP.GetCaptureInfo = value
        End Set
    End Property

    <Obsolete("เปลี่ยนไปใช้ Property Settings.FP.GetImageInfo แทน")>
    Public Property GetImageInfo As Boolean
        Get
            Return _Settings.FP.GetImageInfo
        End Get
        Set(value As Boolean)
            _Settings.FP.GetImageInfo = value
        End Set
    End Property

    ReadOnly Property LaserNo As String Implements ISMCOffline.LaserNo
        Get
            Return _LaserNo
        End Get
    End Property

    <Obsolete("เปลี่ยนไปใช้ Property Settings.UsePINBox แทน")>
    Property UsePINBox() As Boolean
        Get
            Return _Settings.UsePINBox
        End Get
        Set(ByVal value As Boolean)
            _Settings.UsePINBox = value
        End Set
    End Property

    Public ReadOnly Property ReaderCase As ReaderType Implements ISMCOffline.ReaderCase
        Get
            Return _ReaderCase
        End Get
    End Property

    Public ReadOnly Property ReaderCount As Integer Implements ISMCOffline.ReaderCount
        Get
            ' _ReaderList is Nothing until List_Reader has run, so List_Reader must come first.
            Return _ReaderList.Length
        End Get
    End Property

    Public ReadOnly Property ReaderList(index As Integer) As String
        Get
            Return _ReaderList(index)
        End Get
    End Property

    Public Property ReaderSelectedIndex As Integer Implements ISMCOffline.ReaderSelectedIndex
        Get
            Return _ReaderIndex
        End Get
        Set(ByVal value As Integer)
            ' Only the upper bound is checked. -1 is accepted and clears the selection.
            If value > _ReaderList.Length - 1 Then Throw New Exception("ไม่พบ Reader ใน Index นี้")
            _ReaderIndex = value
            If _ReaderIndex = -1 Then
                _ReaderCase = ReaderType.Unknown
            Else
                Dim strReaderName As String = _ReaderList(_ReaderIndex)
                ' Classifies the reader by a case-insensitive prefix of its name, compared after
                ' ToUpper. A name that matches neither prefix becomes ReaderType.Other.
                Select Case True
                    Case strReaderName.ToUpper().StartsWith("IRIS BCR100T")
                        _ReaderCase = ReaderType.IRIS
                    Case strReaderName.ToUpper().StartsWith("PRECISE BIOMETRICS PRECISE")
                        _ReaderCase = ReaderType.Precise
                    Case Else
                        _ReaderCase = ReaderType.Other
                End Select
            End If
        End Set
    End Property

    <Obsolete("เปลี่ยนไปใช้ Property Settings.FP.ShowLive แทน")>
    Property ShowLiveFP() As Boolean
        Get
            Return _Settings.FP.ShowLive
        End Get
        Set(ByVal value As Boolean)
            _Settings.FP.ShowLive = value
        End Set
    End Property

    <Obsolete("เปลี่ยนไปใช้ Property Settings.FP.ShowTimeSec แทน")>
    Property ShowLiveFPTimeSec() As Double
        Get
            Return _Settings.FP.ShowTimeSec
        End Get
        Set(ByVal value As Double)
            _Settings.FP.ShowTimeSec = value
        End Set
    End Property

    <Obsolete("เปลี่ยนไปใช้ Property Settings.FP.WaitTimeSec แทน")>
    Property WaitLiveFPTimeSec() As Double
        Get
            Return _Settings.FP.WaitTimeSec
        End Get
        Set(ByVal value As Double)
            _Settings.FP.WaitTimeSec = value
        End Set
    End Property

    ReadOnly Property TryRemain As Integer Implements ISMCOffline.TryRemain
        Get
            Return _TryRemain
        End Get
    End Property

    ReadOnly Property VerifyStatus as VerifyStatusType Implements ISMCOffline.VerifyStatus
        Get
            Return _VerifyStatus
        End Get
    End Property

    ReadOnly Property ErrorStatus() As SELLEZOErrorExt Implements ISMCOffline.ErrorStatus
        Get
            Return _error
        End Get
    End Property

#Region "Reader Card"

    <Obsolete("เปลี่ยนไปกำหนด Property Settings.AcceptFutureCardType = True แทน")>
    Public Sub SetAllowFutureCardType()
        _Settings.AcceptFutureCardType = True
    End Sub

    Public Function List_Reader() As Boolean Implements ISMCOffline.List_Reader
        Console.WriteLine("#<----- List_Reader()")
        _error = Nothing
		' Each call rebuilds the list from scratch and drops any earlier selection, so
		' ReaderSelectedIndex must be set again afterwards.
		_ReaderIndex = -1
        ReDim _ReaderList(-1)

		' A 1000-space buffer is handed to the native call and trimmed afterwards.
		Dim reader_list As String = New String(" "c, 1000)
		_rc = SCAPI_COM.List_Reader(reader_list, _err_code)
		If _rc <> 0 Then
			_error = New SELLEZOErrorExt(_rc, _err_code, "List_Reader", 0)
			Console.WriteLine("#-----> List_Reader() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
			Return False
		End If
		Console.WriteLine("#-----> reader_list : [{0}]", reader_list)

		reader_list = reader_list.Trim(" "c, Chr(0))
		' No readers gives False with _error still Nothing and an empty _ReaderList, which lets
		' callers tell this case from a native failure.
		If reader_list.Length <= 0 Then Return False
		' Entries are a two-digit length followed by that many characters. For example
		' "05ABCDE03XYZ" yields "ABCDE", then "XYZ". A remainder of two characters or fewer ends
		' the loop and is dropped.
		While (( reader_list.Length > 2 ))
            ' A prefix that is not two digits throws FormatException, and a length longer than
            ' what remains throws from Substring.
            Dim Len As Integer = Integer.Parse(reader_list.Substring(0, 2))
            ' Grows the array by one per entry, so the newest name always sits at Length - 1.
            ReDim Preserve _ReaderList(_ReaderList.Length)
            _ReaderList(_ReaderList.Length - 1) = reader_list.Substring(2, Len)
            reader_list = reader_list.Substring(2 + Len)
            Console.WriteLine("{0}{0}{0}{0}{1} : [{2}]", vbTab, _ReaderList.Length, _ReaderList(_ReaderList.Length - 1))
        End While
        Console.WriteLine("#-----> List_Reader() [OK (Count Reader={0})]", _ReaderList.Length)
        Return (True)
    End Function

    Public Overloads Function Open_Reader() As Boolean Implements ISMCOffline.Open_Reader
        Console.WriteLine("#<----- Open_Reader()")
        ' Reopening closes the previous session first, so a failed open leaves no session open.
        If _OpenReaderStatus Then Me.Close_Reader()
        Console.WriteLine("#----------> S T A R T <----------")
        Console.WriteLine("#-----> Settings.AcceptFutureCardType    : {0}", _Settings.AcceptFutureCardType)
        Console.WriteLine("#-----> Settings.HandleWrongCard.Reverse : {0}", _Settings.HandleWrongCard.Reverse)
        Console.WriteLine("#-----> Settings.HandleWrongCard.Unknown : {0}", _Settings.HandleWrongCard.Unknown)
        _error = Nothing
        Dim reader_name As String = ""
        If _ReaderIndex < 0 Then _ReaderCase = ReaderType.Unknown
        If _ReaderIndex >= 0 Then reader_name = _ReaderList(_ReaderIndex)
        Console.WriteLine("#-----> Reader Name : [{0}]", reader_name)
        Console.WriteLine("#-----> Reader Case : [{0}]", _ReaderCase)
        ' Resets everything tied to the previous card. The PIN-box IDs, fingerprint option and
        ' preview control must therefore be set again after each Open_Reader.
        _CardType = 0
        _CurrentApplet = PriviTor.AppletIDType.Applet_None
        _AuthCase = AuthorizeType.Authorize_None
        _FPOption = FPOptionType.Option_None
        _PINBoxObjID = Nothing
        _PINBoxObjIDNew(0) = Nothing
        _PINBoxObjIDNew(1) = Nothing
        _PictureBoxControl = Nothing

        ' SCAPI_COM.m_card_type receives the detected card type, which is copied into _CardType
        ' after a successful open.
        _rc = SCAPI_COM.Open_Reader(reader_name, SCAPI_COM.m_card_type, _err_code)
        If _rc <> 0 Then
            _error = New SELLEZOErrorExt(_rc, _err_code, "Open_Reader", 0)
            Console.WriteLine("#-----> Open_Reader() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
            ' A return code of -2 with Reverse handling on is replaced by the class's own code.
            ' SMCLIB_FAILED marks errors raised here rather than by the native layer.
            If _Settings.HandleWrongCard.Reverse Then
                If _rc = -2 Then
                    _error = New SELLEZOErrorExt(SELLEZOErrorExt.SMCLIB_FAILED, SELLEZOErrorExt.SMCLIB_REVERSE_CARD, "Open_Reader", 0)
                    Console.WriteLine("#-----> Open_Reader() [Found Reverse Card]")
                End If
            End If
            Return (False)
        End If
        _CardType = SCAPI_COM.m_card_type
		' When unknown-card handling is on and the card is unknown, _DataLayout and _AppletState
		' are not rebuilt and keep whatever they held before.
		If Not (_Settings.HandleWrongCard.Unknown = True AndAlso _CardType = PriviTor.CARD_UNKNOWN) Then
			_DataLayout = New PriviTor.DataLayout(_CardType, _Settings.AcceptFutureCardType)
			_AppletState = New Dictionary(Of PriviTor.AppletIDType, AppletStateType)
		End If
		_OpenReaderStatus = True
		Console.WriteLine("#-----> Open_Reader() [OK (CardType={0})]", _CardType)
		Return True
	End Function

	<Obsolete("เปลี่ยนการกำหนด Parameter ไปเป็นกำหนด Property Settings.HandleWrongCard.Reverse และ Settings.HandleWrongCard.Unknown แทน")>
	Public Overloads Function Open_Reader( ByVal AcceptUnknownCardType As Boolean ) As Boolean
		' Sets both wrong-card flags from the single argument before opening.
		_Settings.HandleWrongCard.Reverse = AcceptUnknownCardType
		_Settings.HandleWrongCard.Unknown = AcceptUnknownCardType
		Return Open_Reader()
	End Function

	Public Function Get_Card_Info() As Boolean Implements ISMCOffline.Get_Card_Info
		Console.WriteLine("#<----- Get_Card_Info()")
		_error = Nothing
		' Clears the cached applet so Applet_CM is always selected afresh for this call.
		_CurrentApplet = PriviTor.AppletIDType.Applet_None

		If Select_Applet(PriviTor.AppletIDType.Applet_CM) = False Then Return (False)

        ' Five 512-space output buffers. Only mat_cert_id is kept (as CID); the other four are
        ' discarded.
        Dim mat_cert_id As String = New String(" "c, 512)
        Dim card_app_ver As String = New String(" "c, 512)
        Dim card_sn As String = New String(" "c, 512)
        Dim temp_card_id As String = New String(" "c, 512)
        Dim card_holder_name As String = New String(" "c, 512)

        _rc = SCAPI_COM.GetCardInfo(mat_cert_id, card_app_ver, card_sn, temp_card_id, card_holder_name, _err_code)
		If _rc <> 0 Then
			_error = New SELLEZOErrorExt(_rc, _err_code, "GetCardInfo", 0)
			Console.WriteLine("#-----> Get_Card_Info() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
			Return False
		End If
		_CID = mat_cert_id.Trim
		Console.WriteLine("#-----> Get_Card_Info() [OK (CID={0})]", _CID)
		Return True
	End Function

    Public Function Get_Authorize_PIN2() As Boolean Implements ISMCOffline.Get_Authorize_PIN2
        Console.WriteLine("#<----- Get_Authorize_PIN2()")
        _error = Nothing

        If Select_Applet(PriviTor.AppletIDType.Applet_ADM) = False Then Return (False)
        Dim intAppletState As Integer
        Dim strLaserNo As String = New String(" "c, 512)
        Dim intAuthorize As Integer
        Dim cert_data As String = New String(" "c, 512)
        ' The native calls read the card type from the shared SCAPI_COM.m_card_type. Writing
        ' _CardType into it before each call keeps it matched to this instance's card.
        SCAPI_COM.m_card_type = _CardType
        _rc = SCAPI_OPE.GetInfo_ADM(SCAPI_COM.m_card_type, strLaserNo, intAppletState, intAuthorize, cert_data, _err_code)
        If _rc <> 0 Then
            _error = New SELLEZOErrorExt(_rc, _err_code, "GetInfo_ADM", 0)
            Console.WriteLine("#-----> Get_Authorize_PIN2() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
            Return (False)
        End If
        ' Requires _AppletState from a successful Open_Reader. The ADM state and the authorization
        ' case feed Check_Card_Lock and Verify.
        _AppletState(PriviTor.AppletIDType.Applet_ADM) = CType(intAppletState, AppletStateType)
        _AuthCase = CType(intAuthorize, AuthorizeType)
        Dim strCID As String = ""
        ' cert_data comes back as a hex string. It is converted to characters and trimmed of
        ' spaces and NULs to give the laser number.
        SCAPI_UTILS.StrHexToCharCode(cert_data, strCID)
        _LaserNo = strCID.Trim(" "c, Chr(0))

        Console.WriteLine("#-----> Get_Authorize_PIN2() [OK (Authorize={0}, LaserNo={1})]", _AuthCase, _LaserNo)
        Return (True)
    End Function

    Public Overloads Function Read_Data(ByVal AppletID As PriviTor.AppletIDType, _
                                        ByVal BlockID As PriviTor.BlockIDType, _
                                        ByVal intDataOffset As UInteger, _
                                        ByVal intDataLength As UInteger, _
                                        ByRef strDataOutput As String) As Boolean _
                                    Implements ISMCOffline.Read_Data
        Console.WriteLine("#<----- Read_Data({0}, {1}, {2}, {3})", _CardType, BlockID, intDataOffset, intDataLength)
        _error = Nothing
        ' Unless unknown-card handling is on, an applet or block missing from the layout throws an
        ' exception instead of returning False.
        If Not _Settings.HandleWrongCard.Unknown Then
            If Not _DataLayout.AppletList.Contains(AppletID) Then Throw New Exception("ไม่มี Applet นี้ใบบัตร")
            If Not _DataLayout.BlockList(AppletID).Contains(BlockID) Then Throw New Exception("ไม่มี Block นี้ใบบัตร")
        End If
        If (Select_Applet(AppletID) = False) Then Return (False)

        ' The output buffer is sized to the requested length, and the result is returned without
        ' trimming.
        Dim data_output As String = New String(" "c, CInt(intDataLength))
		SCAPI_COM.m_card_type = _CardType
        Dim intBlockID As Integer = CInt(BlockID)
        ' CInt throws OverflowException for offsets or lengths above Integer.MaxValue.
        Dim dataOffset As Integer = CInt(intDataOffset)
        Dim dataLength As Integer = CInt(intDataLength)

		_rc = SCAPI_OPE.Read_Data(SCAPI_COM.m_card_type, intBlockID, dataOffset, dataLength, data_output, _err_code)
		If _rc <> 0 Then
            _error = New SELLEZOErrorExt(_rc, _err_code, "Read_Data", 0)
            Console.WriteLine("#-----> Read_Data() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
            Return (False)
        End If
		' strDataOutput is assigned only on success; after a failure it keeps the caller's value.
		strDataOutput = data_output
		Console.WriteLine("#-----> Read_Data() [OK (Data={0})]", data_output)
		Return (True)
    End Function
    Public Overloads Function Read_Data(ByVal DataFieldID As PriviTor.DataFieldType, _
                                        ByRef strDataOutput As String) As Boolean _
                                    Implements ISMCOffline.Read_Data

        ' Looks up the field's applet, block, offset and size in the current layout. Fields added
        ' by AddPrivateLayout become available only after a Share_MOI Verify.
        Dim objDataField As PriviTor.DataField = _DataLayout.DataLayout.DataField(DataFieldID)
        Return Read_Data(objDataField.AppletID, objDataField.BlockID, objDataField.DataOffset, objDataField.DataSize, strDataOutput)
    End Function

    Public Function Verify(ByVal ShareDataCase As ShareDataType) As Boolean _
                        Implements ISMCOffline.Verify
        Console.WriteLine("#<----- Verify()")
        _error = Nothing

        Dim blnResult As Boolean = False

        ' Needs Get_Authorize_PIN2 or Check_Card_Lock to have set _AuthCase first. Otherwise this
        ' throws.
        Select Case (_AuthCase)
            Case AuthorizeType.Authorize_PIN
                blnResult = VerifyPIN(ShareDataCase)

            Case AuthorizeType.Authorize_FP
                blnResult = VerifyFP(ShareDataCase)

            Case Else
                Throw (New Exception("ไม่ได้ตรวจสอบสิทธิในบัตรก่อนการตรวจสอบสิทธิ"))
        End Select
        ' The layout is extended only after a successful Verify with Share_MOI.
        If blnResult AndAlso ShareDataCase = ShareDataType.Share_MOI Then _DataLayout.AddPrivateLayout()
        Return blnResult
    End Function

	Protected overridable Function Capture_Image() As Boolean
		Console.WriteLine("#<----- Capture_Image()")
		' Image dimensions are reported once per capture, before any preview frame.
		If _Settings.FP.GetImageInfo Then
			Dim img_width, img_height, img_dpi, img_size As Integer
			_rc = SCAPI_MOC.MOC_GetImageInfo(img_width, img_height, img_dpi, img_size, _err_code)
			If _rc <> 0 Then
				_error = New SELLEZOErrorExt(_rc, _err_code, "MOC_GetImageInfo", 0)
				Console.WriteLine("#-----> Capture_Image():MOC_GetImageInfo() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
				Return (False)
			End If
			RaiseEvent FPImageInfo(img_width, img_height, img_dpi, img_size)
		End If

		Dim next_capture_datetime As Date
		Dim FileName As String
		Dim intFPStatus, intFPRemainedMilisecond, intQuility As Integer
		Dim blnFPGooded As Boolean = False
		Dim MOC_RetCode As Integer
		Dim LastFrame As Image = Nothing

		FileName = FileIO.FileSystem.GetTempFileName()
		' Sets the loop deadline. With capture info off, the loop runs ShowTimeSec. With it on,
		' the loop runs up to WaitTimeSec, and the first good-quality frame resets the deadline to
		' ShowTimeSec from that moment. Example: with Wait 10 and Show 5, a good frame at 3 s ends
		' the loop at about 8 s; with no good frame it ends at about 10 s.
		next_capture_datetime = Now.AddSeconds(_Settings.FP.ShowTimeSec)
		If _Settings.FP.GetCaptureInfo Then
			next_capture_datetime = Now.AddSeconds(_Settings.FP.WaitTimeSec)
		End If
		' A Do...Loop While, so at least one frame is fetched even with a zero time.
		Do
			_rc = SCAPI_MOC.MOC_ShowImageFile(FileName, intQuility, intFPRemainedMilisecond, _err_code)
			If _rc <> 0 Then
				_error = New SELLEZOErrorExt(_rc, _err_code, "MOC_ShowImageFile", 0)
				Console.WriteLine("#-----> MOC_ShowImageFile() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
				If FileIO.FileSystem.FileExists(FileName) Then FileIO.FileSystem.DeleteFile(FileName)
				Return (False)
			End If
			If FileIO.FileSystem.FileExists(FileName) Then
				Using img_info As New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
					' SetFPControl must have been called since the last Open_Reader. Otherwise
					' _PictureBoxControl is Nothing here.
					' Only the frames this loop shows are disposed; the caller's own image is left alone.
					Me._PictureBoxControl.Image = Image.FromStream(img_info)
					If LastFrame IsNot Nothing Then LastFrame.Dispose()
					LastFrame = Me._PictureBoxControl.Image
					Me._PictureBoxControl.Refresh()
					img_info.Close()
				End Using
				' Each frame's temp file is removed once the image has been loaded, and a new
				' frame reuses the same file name.
				FileIO.FileSystem.DeleteFile(FileName)
			End If

			If _Settings.FP.GetCaptureInfo Then
				_rc = SCAPI_MOC.MOC_GetCapturedInfo(intQuility, intFPRemainedMilisecond, intFPStatus, MOC_RetCode, _err_code)
				If _rc <> 0 Then
					_error = New SELLEZOErrorExt(_rc, _err_code, "MOC_GetCapturedInfo", 0)
					Console.WriteLine("#-----> Capture_Image():MOC_GetCapturedInfo() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
					Return (False)
				End If
				If blnFPGooded = False Then
					' A quality of 1 counts as good. Only the first good frame moves the deadline.
					blnFPGooded = (intQuility = 1)
					If blnFPGooded Then next_capture_datetime = Now.AddSeconds(_Settings.FP.ShowTimeSec)
				End If
				' Raised on every iteration with the quality reduced to a good or not-good flag.
				RaiseEvent FPCaptureInfo(intQuility = 1, intFPRemainedMilisecond, intFPStatus, MOC_RetCode)
			End If
        Loop While (Date.Compare(Now, next_capture_datetime) < 0)
        Console.WriteLine("#-----> Capture_Image() [OK]")
        Return (True)
	End Function
	Private Function ISMCOffline_Capture_Image() As Boolean Implements ISMCOffline.Capture_Image
		' MyClass binds the interface call to this class's Capture_Image, even if a derived class
		' overrides it.
		Return MyClass.Capture_Image()
	End Function


    Public Function Change_PIN() As Boolean Implements ISMCOffline.Change_PIN
        Console.WriteLine("#<----- Change_PIN()")
        _error = Nothing
        _VerifyStatus = VerifyStatusType.Verify_None

		If (Select_Applet(PriviTor.AppletIDType.Applet_ADM) = False) Then Return (False)

		' PIN slot 1 is always used.
		Dim pos As Integer = 1
		SCAPI_COM.m_card_type = _CardType
		Dim strProcName As String = ""
		Dim lpnTryRemain As Integer
		If Not _Settings.UsePINBox Then
			'Change PIN
			strProcName = "Change_PIN"
			_rc = SCAPI_OPE.Change_PIN(SCAPI_COM.m_card_type, pos, lpnTryRemain, _err_code)
		Else
			If _Settings.UsePINBox = True Then
				'Change PIN
				strProcName = "Change_PIN_OBJ"
				Dim PINBoxObjID As String = _PINBoxObjID
				Dim PINBoxObjIDNew1, PINBoxObjIDNew2 As String
				PINBoxObjIDNew1 = _PINBoxObjIDNew(0)
				PINBoxObjIDNew2 = _PINBoxObjIDNew(1)

				_rc = SCAPI_OPE.Change_PIN_OBJ(SCAPI_COM.m_card_type, pos, PINBoxObjID, PINBoxObjIDNew1, PINBoxObjIDNew2, lpnTryRemain, _err_code)
			End If
		End If
		If _rc <> 0 Then
            _error = New SELLEZOErrorExt(_rc, _err_code, strProcName, lpnTryRemain)
            Console.WriteLine("#-----> {2}() [Fail (rc={0}, err_code={1})]", _rc, _err_code, strProcName)
            _TryRemain = 0
            ' Maps native error codes to a verify status. 1001 is a wrong PIN with tries left,
            ' 1002 locked, 1003 cancelled, 1007 new PINs not matching. Any other code is a general
            ' error.
            Select Case _err_code
                Case 1001
                    _VerifyStatus = VerifyStatusType.Verify_1_Fail
                    _TryRemain = lpnTryRemain
                Case 1002
                    _VerifyStatus = VerifyStatusType.Verify_4_PIN_Lock
                Case 1003
                    _VerifyStatus = VerifyStatusType.Verify_2_Cancel
                Case 1007
                    _VerifyStatus = VerifyStatusType.Verify_5_PIN_Not_Match
                Case Else
                    _VerifyStatus = VerifyStatusType.Verify_3_Error
            End Select
            Return False
        End If
        _VerifyStatus = VerifyStatusType.Verify_0_OK
        Console.WriteLine("#-----> Change_PIN() [OK]")
        Return True
    End Function

    Public Function Check_Applet_Lock(ByVal AppletID As PriviTor.AppletIDType) As Boolean _
                       Implements ISMCOffline.Check_Applet_Lock
        Console.WriteLine("#<----- Check_Applet_Lock()")
        _error = Nothing

        If (Select_Applet(AppletID) = False) Then Return (False)

        Dim template_info As String = New String(" "c, 512)
        Dim intState As Integer
        Dim strLaserNo As String = New String(" "c, 256)
        SCAPI_COM.m_card_type = _CardType
        ' Only intState is kept, stored as the lock state of the applet that was just selected.
        ' Needs _AppletState from Open_Reader.
        _rc = SCAPI_OPE.GetInfo_Template(SCAPI_COM.m_card_type, template_info, intState, strLaserNo, _err_code)
        If _rc <> 0 Then
            _error = New SELLEZOErrorExt(_rc, _err_code, "GetInfo_Template", 0)
            Console.WriteLine("#-----> Check_Applet_Lock() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
            Return (False)
        End If
        _AppletState(AppletID) = CType(intState, AppletStateType)

        Console.WriteLine("#-----> Check_Applet_Lock() [OK (Applet={0}, State={1})]", AppletID, _AppletState(AppletID))
        Return True
    End Function

    Public Function Check_Card_Lock() As Boolean Implements ISMCOffline.Check_Card_Lock
        Console.WriteLine("#<----- Check_Card_Lock()")

        Const AppletID As PriviTor.AppletIDType = PriviTor.AppletIDType.Applet_ADM
        ' The card lock state comes from Get_Authorize_PIN2. That call also refreshes _AuthCase
        ' and _LaserNo.
        If (Me.Get_Authorize_PIN2() = False) Then Return (False)
        Console.WriteLine("#-----> Check_Card_Lock() [OK (Applet={0}, State={1})]", AppletID, _AppletState(AppletID))
        Return True
    End Function

	Public Function Switch_Authorize() As Boolean Implements ISMCOffline.Switch_Authorize
		Console.WriteLine("#<----- Switch_Authorize()")
		_error = Nothing

		If (Select_Applet(PriviTor.AppletIDType.Applet_ADM) = False) Then Return (False)

		SCAPI_COM.m_card_type = _CardType
		_rc = SCAPI_OPE.Switch_Authorize(SCAPI_COM.m_card_type, _err_code)
		If _rc <> 0 Then
			_error = New SELLEZOErrorExt(_rc, _err_code, "Switch_Authorize", 0)
			Console.WriteLine("#-----> Switch_Authorize() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
			Return (False)
		End If
		Console.WriteLine("#-----> Switch_Authorize() [OK]")
		Return (True)
	End Function

	Public Sub Close_Reader() Implements ISMCOffline.Close_Reader
		Console.WriteLine("#<----- Close_Reader()")
		' Does not reset _CurrentApplet; Open_Reader does that when the next session starts.
		SCAPI_COM.CloseReader()
		_OpenReaderStatus = False
		Console.WriteLine("#-----> Close_Reader() [OK]")

        Console.WriteLine("#---------->  E  N  D  <----------")
        Console.WriteLine()
		Return
	End Sub

    Protected Overridable Function Select_Applet(ByVal AppletID As PriviTor.AppletIDType) As Boolean
        If _CurrentApplet = PriviTor.AppletIDType.Applet_ADM Then _CurrentApplet = PriviTor.AppletIDType.Applet_None
        ' Applet_ADM is never treated as already selected, so every request for it sends the
        ' select again. Applet_None stands for "nothing selected" and forces a select on the next
        ' call.
        If AppletID <> _CurrentApplet Then
            ' The applet is recorded before the select is sent and reset to Applet_None on
            ' failure, so a failed select is retried on the next call.
            _CurrentApplet = AppletID
            _rc = SCAPI_COM.Select_Applet(PriviTor.BaseCard.GetAppletIDConst(AppletID), _err_code)
            If _rc <> 0 Then
                _CurrentApplet = PriviTor.AppletIDType.Applet_None
                _error = New SELLEZOErrorExt(_rc, _err_code, "Select_Applet", 0)
				Console.WriteLine("#-----> Select_Applet({2}) [Fail (rc={0}, err_code={1})]", _rc, _err_code, AppletID)
				' The unknown-card code replaces the native error only for card type 20 with rc -1.
				' Applet_CM needs err_code 1202 for this; every other applet needs 1101.
				If _Settings.HandleWrongCard.Unknown Then
					If _CardType = PriviTor.CARD_UNKNOWN AndAlso _rc = -1 Then
						Select Case AppletID
							Case PriviTor.AppletIDType.Applet_CM
								If _err_code = 1202 Then
									_error = New SELLEZOErrorExt(SELLEZOErrorExt.SMCLIB_FAILED, SELLEZOErrorExt.SMCLIB_UNKNOWN_CARD, "Select_Applet", 0)
									Console.WriteLine("#-----> Select_Applet({0}) [Found Unknown Card]", AppletID)
								End If
							Case Else
								If _err_code = 1101 Then
									_error = New SELLEZOErrorExt(SELLEZOErrorExt.SMCLIB_FAILED, SELLEZOErrorExt.SMCLIB_UNKNOWN_CARD, "Select_Applet", 0)
									Console.WriteLine("#-----> Select_Applet({0}) [Found Unknown Card]", AppletID)
								End If
						End Select
					End If
				End If
				Return False
			End If
			Console.WriteLine("#-----> Select_Applet({0}) [OK]", AppletID)
		End If
		Return (True)
	End Function
	Private Function ISMCOffline_Select_Applet(ByVal AppletID As PriviTor.AppletIDType) As Boolean Implements ISMCOffline.Select_Applet
		Return MyClass.Select_Applet(AppletID)
	End Function

	Protected Overridable Function VerifyPIN(ByVal ShareDataCase As ShareDataType) As Boolean
		_VerifyStatus = VerifyStatusType.Verify_None

		If (Select_Applet(PriviTor.AppletIDType.Applet_ADM) = False) Then Return (False)

		Dim pos As Integer = 1
		' The share-data case goes to the native call as its integer value.
		Dim intShareDataCase As Integer = ShareDataCase
		SCAPI_COM.m_card_type = _CardType
		Dim strProcName As String = ""
		Dim lpnTryRemain As Integer
		If Not _Settings.UsePINBox Then
			'Verify PIN
			strProcName = "Verify_PIN"
			_rc = SCAPI_OPE.Verify_PIN(SCAPI_COM.m_card_type, pos, intShareDataCase, lpnTryRemain, _err_code)
		Else
			If _Settings.UsePINBox = True Then
				'Verify PIN
				strProcName = "Verify_PIN_OBJ"
				Dim PINBoxObjID As String = _PINBoxObjID
				_rc = SCAPI_OPE.Verify_PIN_OBJ(SCAPI_COM.m_card_type, pos, PINBoxObjID, intShareDataCase, lpnTryRemain, _err_code)
			End If
		End If
        If _rc <> 0 Then
            ' As in Change_PIN, the remaining-try count is also stored in the error object.
            _error = New SELLEZOErrorExt(_rc, _err_code, strProcName, lpnTryRemain)
            Console.WriteLine("#-----> {2}() [Fail (rc={0}, err_code={1})]", _rc, _err_code, strProcName)
            _TryRemain = 0
            ' Same mapping as Change_PIN, except that err_code 1007 is not handled and falls into
            ' the general error.
            Select Case _err_code
                Case 1001
                    _VerifyStatus = VerifyStatusType.Verify_1_Fail
                    _TryRemain = lpnTryRemain
                Case 1002
                    _VerifyStatus = VerifyStatusType.Verify_4_PIN_Lock
                Case 1003
                    _VerifyStatus = VerifyStatusType.Verify_2_Cancel
                Case Else
                    _VerifyStatus = VerifyStatusType.Verify_3_Error
            End Select
            Return False
        End If
        _VerifyStatus = VerifyStatusType.Verify_0_OK
        Console.WriteLine("#-----> Verify() [OK (PIN)]")
        Return True
    End Function

	Protected Overridable Function VerifyFP(ByVal ShareDataCase As ShareDataType) As Boolean
		_VerifyStatus = VerifyStatusType.Verify_None
		' The fingerprint module is initialised before the ADM applet is selected.
		_rc = SCAPI_MOC.MOC_Init(_err_code)
		If _rc <> 0 Then
			_error = New SELLEZOErrorExt(_rc, _err_code, "MOC_Init", 0)
			Console.WriteLine("#-----> VerifyFP():MOC_Init() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
			Return (False)
		End If
		Console.WriteLine("#-----> VerifyFP():MOC_Init() [OK]")

		If Select_Applet(PriviTor.AppletIDType.Applet_ADM) = False Then Return (False)
		Dim PrimaryFP_Option As Integer = _FPOption
		Dim XFP_Option As Integer = ShareDataCase
		SCAPI_COM.m_card_type = _CardType
		' Sends the chosen fingers and share-data case to the card. The check on _FPOption below
		' runs only after this call succeeds.
		_rc = SCAPI_MOC.SetRequired_FP(SCAPI_COM.m_card_type, PrimaryFP_Option, XFP_Option, _err_code)
		If _rc <> 0 Then
			_error = New SELLEZOErrorExt(_rc, _err_code, "SetRequired_FP", 0)
			Console.WriteLine("#-----> VerifyFP():SetRequired_FP() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
			Return (False)
		End If
		Console.WriteLine("#-----> VerifyFP():SetRequired_FP() [OK]")

		Dim ReqFPArr(1) As Boolean
		Select Case _FPOption
			Case FPOptionType.Option_1
				ReqFPArr(0) = True
			Case FPOptionType.Option_2
				ReqFPArr(1) = True
			Case FPOptionType.Option_1_2
				ReqFPArr(0) = True : ReqFPArr(1) = True
			Case Else
				Throw (New Exception("ไม่ได้กำหนดนิ้วที่ต้องการตรวจสอบ"))
		End Select
		' Fingers are verified in order, finger 1 then finger 2, and the first failure stops the
		' method.
		If ReqFPArr(0) Then
			If Me.VerifyFP(FPType.FP_1) = False Then Return False
		End If
		If ReqFPArr(1) Then
			If Me.VerifyFP(FPType.FP_2) = False Then Return False
		End If

		'####################################################
		'retrieve FP match status
		If Me.Get_MatchStatus() = False Then Return False
		'####################################################

		Console.WriteLine("#-----> Verify() [OK (FP)]")
		Return (True)
	End Function
	Private Function VerifyFP(ByVal FPIndex As FPType) As Boolean
		' The live preview runs only when a PictureBox has been set and ShowLive is on. A preview
		' failure counts as a verify error.
		If Me._PictureBoxControl IsNot Nothing And Me._Settings.FP.ShowLive Then
			If Me.Capture_Image() = False Then
				_VerifyStatus = VerifyStatusType.Verify_3_Error
				Return (False)
			End If
		End If

		Dim iFPIndex As Integer = FPIndex
		_rc = SCAPI_MOC.MOC_SnapImage(iFPIndex, _err_code)
		If _rc <> 0 Then
			_error = New SELLEZOErrorExt(_rc, _err_code, "MOC_SnapImage", 0)
			Console.WriteLine("#-----> VerifyFP():MOC_SnapImage() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
			_VerifyStatus = VerifyStatusType.Verify_3_Error
			Return (False)
		End If

		If Me._Settings.FP.GetCaptureInfo = True Then
			'Check quality
			Dim Quility As Integer
			Dim Status As Integer
			Dim RetCode As Integer
			Dim RemainedMilisecond As Integer
			' Only the call's success matters here; the quality values it returns are not used.
			_rc = SCAPI_MOC.MOC_GetCapturedInfo(Quility, RemainedMilisecond, Status, RetCode, _err_code)
			If _rc <> 0 Then
				_error = New SELLEZOErrorExt(_rc, _err_code, "MOC_GetCapturedInfo", 0)
				Console.WriteLine("#-----> VerifyFP():MOC_GetCapturedInfo() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
				_VerifyStatus = VerifyStatusType.Verify_3_Error
				Return (False)
			End If
		End If

		'verify fingerprint
		Dim intVerResult As Integer
		_rc = SCAPI_MOC.MOC_VerifyFP(iFPIndex, intVerResult, _err_code)
		If _rc <> 0 Then
			_error = New SELLEZOErrorExt(_rc, _err_code, "MOC_VerifyFP", 0)
			Console.WriteLine("#-----> VerifyFP():MOC_VerifyFP() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
			_VerifyStatus = VerifyStatusType.Verify_3_Error
			Return (False)
		End If

		' The native result 1 means a match and -1 means no match. Any other value is an error.
		Select Case intVerResult
			Case 1
				_VerifyStatus = VerifyStatusType.Verify_0_OK
				Console.WriteLine("#-----> VerifyFP() [OK]")
			Case -1
				_VerifyStatus = VerifyStatusType.Verify_1_Fail
				Console.WriteLine("#-----> VerifyFP() [Fail]")
				Return (False)
			Case Else
				_VerifyStatus = VerifyStatusType.Verify_3_Error
				Console.WriteLine("#-----> VerifyFP() [Error]")
				Return (False)
		End Select
		Return (True)
	End Function

	Protected Overridable Function Get_MatchStatus() As Boolean
		_MatchStatus = MatchStatusType.Match_None
		If Select_Applet(PriviTor.AppletIDType.Applet_ADM) = False Then Return (False)
		SCAPI_COM.m_card_type = _CardType
		' Match status is requested with finger index 0, using 5000-space buffers for the context
		' and output data.
		Dim intFPIndex As Integer = 0
		Dim intStatus As Integer = 0
		Dim strContextString As String = New String(" "c, 5000)
		Dim strOutputData As String = New String(" "c, 5000)
		Dim intContextStringLen As Integer
		Dim intOutputDataLen As Integer, intRetCode As Integer
		_rc = SCAPI_OPE.GetMatch_Status(SCAPI_COM.m_card_type, intFPIndex, intStatus, strContextString, intContextStringLen, strOutputData, intOutputDataLen, intRetCode, _err_code)
		If _rc <> 0 Then
			_error = New SELLEZOErrorExt(_rc, _err_code, "GetMatch_Status", 0)
			Console.WriteLine("#-----> Get_MatchStatus() [Fail (rc={0}, err_code={1})]", _rc, _err_code)
			Return (False)
		End If
		'retrieve FP match status.
		Select Case intRetCode
			' Return codes 1 and 2 both count as a match and 0 as no match. Anything else is an
			' error.
			Case 1, 2 'Success.
				_MatchStatus = MatchStatusType.Match_0_OK
				Console.WriteLine("#-----> Get_MatchStatus() [OK]")
			Case 0 'Failed.
				_MatchStatus = MatchStatusType.Match_1_Fail
				Console.WriteLine("#-----> Get_MatchStatus() [Fail]")
				Return (False)
			Case Else 'Error.
				_MatchStatus = MatchStatusType.Match_2_Error
				Console.WriteLine("#-----> Get_MatchStatus() [Error]")
				Return (False)
		End Select
		Return (True)
	End Function
	Private Function ISMCOffline_Get_MatchStatus() As Boolean Implements ISMCOffline.Get_MatchStatus
		Return MyClass.Get_MatchStatus()
	End Function


	Public Overloads Sub SetPINBoxObjectID(ByVal strPINBoxObjID As String) Implements ISMCOffline.SetPINBoxObjectID
		' Replaces only the current-PIN object ID and leaves the two new-PIN IDs as they were.
		_PINBoxObjID = strPINBoxObjID
	End Sub
	Public Overloads Sub SetPINBoxObjectID(ByVal strPINBoxObjID As String, _
											ByVal strPINBoxObjIDNew1 As String, ByVal strPINBoxObjIDNew2 As String) Implements ISMCOffline.SetPINBoxObjectID
		_PINBoxObjID = strPINBoxObjID
		_PINBoxObjIDNew(0) = strPINBoxObjIDNew1
		_PINBoxObjIDNew(1) = strPINBoxObjIDNew2
	End Sub

	Public Sub SetFPOption(ByVal FPOption As FPOptionType) Implements ISMCOffline.SetFPOption
		' Open_Reader resets this, so it must be set after opening and before a fingerprint
		' Verify.
		_FPOption = FPOption
	End Sub

	Public Sub SetFPControl(ByVal PictureBoxControl As PictureBox) Implements ISMCOffline.SetFPControl
		' Open_Reader resets this. Without a control, fingerprint verification skips the live
		' preview.
		_PictureBoxControl = PictureBoxControl
	End Sub

    Public Function GetBlockVersion(ByVal AppletID As PriviTor.AppletIDType, _
                                    ByVal BlockID As PriviTor.BlockIDType, _
                                    ByRef shtBlockVersion As UShort) As Boolean Implements ISMCOffline.GetBlockVersion
        Dim strBlockVersion As String = ""
        Dim Success As Boolean = False
        Select Case AppletID
            ' For WVOT the version is read at offset 21. A non-numeric value there becomes
            ' "0001", that is version 1. Other applets read at offset 0. Both reads are 4
            ' characters.
            Case PriviTor.AppletIDType.Applet_5_WVOT
                Success = Me.Read_Data(AppletID, BlockID, 21, 4, strBlockVersion)
                If Success AndAlso Not IsNumeric(strBlockVersion) Then
                    strBlockVersion = "0001"
                End If
            Case Else
                Success = Me.Read_Data(AppletID, BlockID, 0, 4, strBlockVersion)
        End Select
        If Success Then
            ' The four characters must parse as an unsigned 16-bit number. For example "0003"
            ' gives 3, while "12a4" fails with SMCLIB_CANNOT_READ_BLOCK_VERSION. A failed read
            ' keeps the error set by Read_Data.
            If Not UShort.TryParse(strBlockVersion, shtBlockVersion) Then
                _error = New SELLEZOErrorExt(SELLEZOErrorExt.SMCLIB_FAILED, SELLEZOErrorExt.SMCLIB_CANNOT_READ_BLOCK_VERSION, "GetBlockVersion", 0)
                Console.WriteLine("#-----> GetBlockVersion() [Fail (case={0})]", SELLEZOErrorExt.SMCLIB_CANNOT_READ_BLOCK_VERSION)
                Return False
            End If
        End If
        Return Success
    End Function

	Public Function SetDataLayout(ByVal AppletID As PriviTor.AppletIDType, _
								    ByVal BlockID As PriviTor.BlockIDType, _
								    ByVal shtBlockVersion As UShort) As Boolean Implements ISMCOffline.SetDataLayout
		' Passes the version through to the card's DataLayout and returns its result. Requires
		' _DataLayout from Open_Reader.
		Return _DataLayout.SetDataLayout(AppletID, BlockID, shtBlockVersion)
    End Function


    ''' <summary>
    ''' Raised from Capture_Image on each preview iteration when Settings.FP.GetCaptureInfo is on.
    ''' </summary>
    Public Event FPCaptureInfo As ISMCOffline.FPCaptureInfoEventHandler Implements ISMCOffline.FPCaptureInfo
    ''' <summary>
    ''' Raised once at the start of Capture_Image when Settings.FP.GetImageInfo is on.
    ''' </summary>
    Public Event FPImageInfo As ISMCOffline.FPImageInfoEventHandler Implements ISMCOffline.FPImageInfo
#End Region
End Class
