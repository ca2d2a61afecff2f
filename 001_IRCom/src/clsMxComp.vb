' Drives one MX Component connection (MITSUBISHI.Component.DotUtlType) that, once comOpen
' succeeds, polls the device on a Windows Forms timer. On each tick, the string values held in the
' clsMxWriteData properties are converted to integer blocks and written to their labels. A value
' is written only when it differs from the last one sent, unless Licence is False. Each tick then
' writes an incrementing watchdog counter and reads a one-word logging flag. Logging and manual
' flag changes update the shared StartTime/EndTime and raise ChangeStatus. Every failure stores
' text in ErrorMessage before raising ComError, so callers set logicalNumber and the write-data
' objects, call comOpen, react to the events, and finish with comClose.
Option Strict On

''' <summary>
''' グローバルのMXコンポーネントクラス
''' </summary>
''' <remarks>プロジェクト全体で使用できます</remarks>
Public Class clsMxComp
    ''' <summary>
    ''' Single component instance shared by comOpen, comClose and every tick; every device read and
    ''' write in this class goes through it.
    ''' </summary>
    Private _com As New MITSUBISHI.Component.DotUtlType
    ''' <summary>
    ''' A Forms timer, so ticks run on the UI message loop and ChangeStatus and ComError handlers
    ''' are raised on that thread. It is enabled only by a successful comOpen and at the end of each
    ''' tick.
    ''' </summary>
    Private _timer As New Windows.Forms.Timer                               'タイマー
    ''' <summary>
    ''' Measures the span from one tick to the next; it is not running before the first tick, so the
    ''' first MeasuredValue is 0.
    ''' </summary>
    Private sw As New Stopwatch                                             'ストップウォッチクラス

    ''' <summary>
    ''' Raised from the tick when LoggingStatus or ManualStatus differs from its previous value,
    ''' after StartTime and EndTime have already been updated.
    ''' </summary>
    Public Event ChangeStatus(ByVal sender As Object, ByVal e As System.EventArgs)                '状態変化イベント
    ''' <summary>
    ''' Raised after ErrorMessage has been set, so handlers read ErrorMessage to learn what failed;
    ''' several can fire in one tick, each overwriting the message.
    ''' </summary>
    Public Event ComError(ByVal sender As Object, ByVal e As System.EventArgs)                    'com通信がエラーしたイベント

    ''' <summary>
    ''' エラーメッセージ　読み取り専用
    ''' </summary>
    Private _ErrorMessage As String
    ''' <summary>
    ''' Holds only the latest failure text; comOpen clears it on success, but other successful calls
    ''' leave an earlier message in place.
    ''' </summary>
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    Private _wdNumber As Integer                                            'ウォッチドック番号
    ''' <summary>
    ''' ウォッチドック番号
    ''' </summary>
    Public Property wdNumber() As Integer
        Get
            Return _wdNumber
        End Get
        Set(ByVal value As Integer)
            _wdNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Set True only by a successful comOpen, and False by a failed Open or a successful comClose;
    ''' the tick skips all device reads and writes while it is False.
    ''' </summary>
    Private _Connect As Boolean = False                                     '接続状況
    ''' <summary>
    ''' 接続状況　読み取り専用
    ''' </summary>
    Public ReadOnly Property Connect() As Boolean
        Get
            Return _Connect
        End Get
    End Property

    ''' <summary>
    ''' Copied into Timer.Interval by comOpen and again at the end of every tick, so a change takes
    ''' effect from the next tick; it must be positive because the Forms timer rejects zero or
    ''' negative intervals.
    ''' </summary>
    Private _ScanInterval As Integer = 1000                                 'インターバル
    ''' <summary>
    ''' スキップの間隔 デフォルト　１０００ミリ秒
    ''' </summary>
    Public Property ScanInterval() As Integer
        Get
            Return _ScanInterval
        End Get
        Set(ByVal value As Integer)
            _ScanInterval = value
        End Set
    End Property

    ''' <summary>
    ''' Milliseconds between consecutive ticks, which is ScanInterval plus the previous tick's
    ''' processing time; e.g. with 1000 ms and a tick whose writes took 150 ms, the next reading is
    ''' about 1150.
    ''' </summary>
    Private _MeasuredValue As Integer
    ''' <summary>
    ''' 検出値　読み取り専用
    ''' </summary>
    Public ReadOnly Property MeasuredValue() As Integer
        Get
            Return _MeasuredValue
        End Get
    End Property

    Private _logicalNumber As Integer                                       '論理局
    ''' <summary>
    ''' 論理局番号
    ''' </summary>
    Public Property logicalNumber() As Integer
        Get
            Return _logicalNumber
        End Get
        Set(ByVal value As Integer)
            _logicalNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Overwritten from the device on each connected tick where the read succeeds (a nonzero word
    ''' gives True), so a value set from outside lasts only until that read.
    ''' </summary>
    Private _LoggingStatus As Boolean                                       'ロギング状況
    ''' <summary>
    ''' ロギング状況
    ''' </summary>
    Public Property LoggingStatus() As Boolean
        Get
            Return _LoggingStatus
        End Get
        Set(ByVal value As Boolean)
            _LoggingStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Never read from the device; the tick only watches this for changes made by the caller and
    ''' then updates the shared start and end times.
    ''' </summary>
    Private _ManualStatus As Boolean                                        'マニュアル状況
    ''' <summary>
    ''' マニュアル状況
    ''' </summary>
    Public Property ManualStatus() As Boolean
        Get
            Return _ManualStatus
        End Get
        Set(ByVal value As Boolean)
            _ManualStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Previous values compared in the tick to detect transitions; both start False, so a first
    ''' reading of True counts as a change and raises ChangeStatus.
    ''' </summary>
    Private _LoggingStatusOld As Boolean = False                            '前回のロギング状況
    Private _ManualStatusOld As Boolean = False                             '前回のマニュアル状況

    ''' <summary>
    ''' Appended to "Read" to form the label of the one-word logging flag, e.g. 12 gives "Read12".
    ''' </summary>
    Private _StartAddress As Short                                          'ランプのスタートアドレス
    ''' <summary>
    ''' ランプのスタートアドレス
    ''' </summary>
    Public Property StartAddress() As Short
        Get
            Return _StartAddress
        End Get
        Set(ByVal value As Short)
            _StartAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Shared by logging and manual transitions; the tick sets it to Now only while it still holds
    ''' the default DateTime, so a second rising flag keeps the earlier start.
    ''' </summary>
    Private _StartTime As DateTime                                          'スタート時間
    ''' <summary>
    ''' ロギングのスタート時間
    ''' </summary>
    Public Property StartTime() As DateTime
        Get
            Return _StartTime
        End Get
        Set(ByVal value As DateTime)
            _StartTime = value
        End Set
    End Property

    Private _EndTime As DateTime                                            'エンド時間


    ''' <summary>
    ''' ロギングのエンド時間
    ''' </summary>
    Public Property EndTime() As DateTime
        Get
            Return _EndTime
        End Get
        Set(ByVal value As DateTime)
            _EndTime = value
        End Set
    End Property

    ''' <summary>
    ''' Each write-data field starts as a fresh instance with size 0 and no label; an instance with
    ''' a label and enough size must be assigned before the tick writes it, otherwise indexing into
    ''' the buffer throws and is reported through ComError.
    ''' </summary>
    Private _ProtocolID As New clsMxWriteData
    ''' <summary>
    ''' プロトコルID
    ''' </summary>
    Public Property ProtocolID() As clsMxWriteData
        Get
            Return _ProtocolID
        End Get
        Set(ByVal value As clsMxWriteData)
            _ProtocolID = value
            ' Allocates the object's own wdata with size elements; the tick does not use this
            ' array but builds a fresh local buffer for every write.
            _ProtocolID.wdata = New Integer(_ProtocolID.size - 1) {}
        End Set
    End Property

    Private _SoftVersion As New clsMxWriteData
    ''' <summary>
    ''' ソフトバージョン
    ''' </summary>
    Public Property SoftVersion() As clsMxWriteData
        Get
            Return _SoftVersion
        End Get
        Set(ByVal value As clsMxWriteData)
            _SoftVersion = value
            _SoftVersion.wdata = New Integer(_SoftVersion.size - 1) {}
        End Set
    End Property
    Private _ReceptacleType As New clsMxWriteData
    ''' <summary>
    ''' レセプタクルタイプ
    ''' </summary>
    Public Property ReceptacleType() As clsMxWriteData
        Get
            Return _ReceptacleType
        End Get
        Set(ByVal value As clsMxWriteData)
            _ReceptacleType = value
            _ReceptacleType.wdata = New Integer(_ReceptacleType.size - 1) {}
        End Set
    End Property

    Private _TankVolume As New clsMxWriteData
    ''' <summary>
    ''' タンク容量
    ''' </summary>
    Public Property TankVolume() As clsMxWriteData
        Get
            Return _TankVolume
        End Get
        Set(ByVal value As clsMxWriteData)
            _TankVolume = value
            _TankVolume.wdata = New Integer(_TankVolume.size - 1) {}
        End Set
    End Property

    Private _FillCommand As New clsMxWriteData
    ''' <summary>
    ''' フィルコマンド
    ''' </summary>
    Public Property FillCommand() As clsMxWriteData
        Get
            Return _FillCommand
        End Get
        Set(ByVal value As clsMxWriteData)
            _FillCommand = value
            _FillCommand.wdata = New Integer(_FillCommand.size - 1) {}
        End Set
    End Property

    Private _OptionData As New clsMxWriteData
    ''' <summary>
    ''' オプションデータ
    ''' </summary>
    Public Property OptionData() As clsMxWriteData
        Get
            Return _OptionData
        End Get
        Set(ByVal value As clsMxWriteData)
            _OptionData = value
            _OptionData.wdata = New Integer(_OptionData.size - 1) {}
        End Set
    End Property

    Private _Pressure As New clsMxWriteData
    ''' <summary>
    ''' 圧力
    ''' </summary>
    Public Property Pressure() As clsMxWriteData
        Get
            Return _Pressure
        End Get
        Set(ByVal value As clsMxWriteData)
            _Pressure = value
            _Pressure.wdata = New Integer(_Pressure.size - 1) {}
        End Set
    End Property

    Private _Temperature As New clsMxWriteData
    ''' <summary>
    ''' 温度
    ''' </summary>
    Public Property Temperature() As clsMxWriteData
        Get
            Return _Temperature
        End Get
        Set(ByVal value As clsMxWriteData)
            _Temperature = value
            _Temperature.wdata = New Integer(_Temperature.size - 1) {}
        End Set
    End Property

    Private _WatchDog As New clsMxWriteData
    ''' <summary>
    ''' ウォッチドック
    ''' </summary>
    Public Property WatchDog() As clsMxWriteData
        Get
            Return _WatchDog
        End Get
        Set(ByVal value As clsMxWriteData)
            _WatchDog = value
            _WatchDog.wdata = New Integer(_WatchDog.size - 1) {}
        End Set
    End Property

    Private _ErrorFlag As New clsMxWriteData
    ''' <summary>
    ''' エラーフラグ
    ''' </summary>
    Public Property ErrorFlag() As clsMxWriteData
        Get
            Return _ErrorFlag
        End Get
        Set(ByVal value As clsMxWriteData)
            _ErrorFlag = value
            _ErrorFlag.wdata = New Integer(_ErrorFlag.size - 1) {}
        End Set
    End Property

    Private _ComConnect As New clsMxWriteData
    ''' <summary>
    ''' com通信確立フラグ
    ''' </summary>
    Public Property ComConnect() As clsMxWriteData
        Get
            Return _ComConnect
        End Get
        Set(ByVal value As clsMxWriteData)
            _ComConnect = value
            _ComConnect.wdata = New Integer(_ComConnect.size - 1) {}
        End Set
    End Property

    ''' <summary>
    ''' When False, every change check in the tick passes, and each value is rewritten on every tick
    ''' instead of only when its string changes.
    ''' </summary>
    Private _Licence As Boolean
    ''' <summary>
    ''' ライセンス
    ''' </summary>
    Public Property Licence() As Boolean
        Get
            Return _Licence
        End Get
        Set(ByVal value As Boolean)
            _Licence = value
        End Set
    End Property

    Public Sub New()
        ' The handler is wired here, but the timer stays disabled until comOpen succeeds.
        AddHandler _timer.Tick, AddressOf _timer_Tick
    End Sub

    ''' <summary>
    ''' クリアーデータ
    ''' </summary>
    ''' <remarks>WriteData クリア</remarks>
    Public Sub clearVal()
        ' Emptying the previous values makes every field with a non-empty current string differ on
        ' the next tick, forcing a rewrite; WatchDog is absent because it is written every tick
        ' anyway.
        _ProtocolID.oldstrVal = String.Empty
        _SoftVersion.oldstrVal = String.Empty
        _ReceptacleType.oldstrVal = String.Empty
        _TankVolume.oldstrVal = String.Empty
        _FillCommand.oldstrVal = String.Empty
        _OptionData.oldstrVal = String.Empty
        _Pressure.oldstrVal = String.Empty
        _Temperature.oldstrVal = String.Empty
        _ErrorFlag.oldstrVal = String.Empty
        _ComConnect.oldstrVal = String.Empty
    End Sub
    ''' <summary>
    ''' MXコンポーネントのオープン
    ''' </summary>
    ''' <returns>成功は　0:失敗は　0以外</returns>
    ''' <remarks>プログラムの最後に```comClose```を実行してください</remarks>
    Public Function comOpen() As Integer
        Dim ret As Integer = 0
        Try
            ' logicalNumber must be set before calling comOpen. The timer starts only when Open
            ' returns 0.
            _com.ActLogicalStationNumber = _logicalNumber

            ' Open returns the component's result code, where 0 means success.
            ret = _com.Open()

            If ret = 0 Then
                _ErrorMessage = ""
                _Connect = True
                _timer.Interval = _ScanInterval
                _timer.Enabled = True
            Else
                _ErrorMessage = "MX Componentがオープンできませんでした。"
                _Connect = False
            End If
        Catch ex As Exception
            ' The exception path returns -1 and leaves _Connect as it was.
            _ErrorMessage = "MX Componentがオープンできませんでした。" & "ER=" & ex.Message
            ret = -1
        End Try

        Return ret
    End Function
    ''' <summary>
    '''　MXコンポーネントのクロース
    ''' </summary>
    ''' <returns>成功は　0:失敗は　0以外</returns>
    Public Function comClose() As Integer
        Dim ret As Integer = 0
        Try
            ' Only a zero result stops polling; on a nonzero code the timer keeps running and
            ' Connect stays True.
            ret = _com.Close()
            If ret = 0 Then
                _Connect = False
                _timer.Enabled = False
            End If
        Catch ex As Exception
            _ErrorMessage = "MX Componentがクローズできませんでした。" & "ER=" & ex.Message
            ret = -1
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' タイマーティック
    ''' </summary>
    ''' <remarks>タイマーに合わせtick処理実行</remarks>
    Private Sub _timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Disabled first so that a tick whose device calls outlast the interval cannot be entered
        ' again by the next Tick.
        _timer.Enabled = False

        ' Stop, read, reset and restart, so each reading covers exactly one tick-to-tick span; the
        ' Long milliseconds are narrowed with CInt.
        sw.Stop()
        _MeasuredValue = CInt(sw.ElapsedMilliseconds)
        sw.Reset()
        sw.Start()

        ' Progress marker set after each stage, so the catch message reports how far the tick got;
        ' e.g. a non-numeric watchdog string fails while the index is 7.
        Dim iidx As Integer = 0
        Try
            Dim ret As Integer
            Dim bytRes() As Byte
            Dim wdata As Integer() = Nothing


            If _Connect = True Then

                ' Or evaluates both sides; the write runs when the string changed or Licence is
                ' False. oldstrVal is updated before the write, so a failed write is not retried
                ' until the string changes again.
                If _ProtocolID.oldstrVal <> _ProtocolID.strVal Or _Licence = False Then
                    _ProtocolID.oldstrVal = _ProtocolID.strVal
                    ' Text is encoded with code page 932, one byte per Integer element, in a
                    ' zeroed buffer; e.g. "AB" becomes 65, 66 followed by zeros up to size. More
                    ' bytes than size elements throw and end the tick.
                    bytRes = System.Text.Encoding.GetEncoding(932).GetBytes(_ProtocolID.strVal)

                    wdata = New Integer(_ProtocolID.size - 1) {}

                    For i As Integer = 0 To bytRes.Length - 1
                        wdata(i) = bytRes(i)
                    Next

                    ret = _com.WriteDeviceBlock(ProtocolID.szLabel, _ProtocolID.size, wdata)

                    If ret <> 0 Then
                        ' Result codes are shown as eight lowercase hex digits, e.g. a return of
                        ' 255 appears as 0x000000ff[Hex].
                        _ErrorMessage = "Protocol IDが書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                        RaiseEvent ComError(Me, New System.EventArgs)
                    End If
                    iidx = 1
                End If

                If _SoftVersion.oldstrVal <> _SoftVersion.strVal Or _Licence = False Then
                    _SoftVersion.oldstrVal = _SoftVersion.strVal
                    If IsNumeric(_SoftVersion.strVal) Then
                        wdata = New Integer(_SoftVersion.size - 1) {}
                        ' Scaled by 100 to an integer, e.g. "1.25" is written as 125; a
                        ' non-numeric string writes nothing but is still recorded as sent.
                        wdata(0) = CInt(CDbl(_SoftVersion.strVal) * 100)
                        ret = _com.WriteDeviceBlock(_SoftVersion.szLabel, _SoftVersion.size, wdata)

                        If ret <> 0 Then
                            _ErrorMessage = "Soft Versionが書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                            RaiseEvent ComError(Me, New System.EventArgs)
                        End If
                    End If
                End If
                iidx = 2

                If _ReceptacleType.oldstrVal <> _ReceptacleType.strVal Or _Licence = False Then
                    _ReceptacleType.oldstrVal = _ReceptacleType.strVal

                    ' Known receptacle codes map to 1 through 4 (e.g. "H35" gives 2); any other
                    ' string leaves 0, which skips the write.
                    wdata = New Integer(_ReceptacleType.size - 1) {}
                    wdata(0) = 0
                    Select Case _ReceptacleType.strVal 'Receptacle Type
                        Case "H25"
                            wdata(0) = 1
                        Case "H35"
                            wdata(0) = 2
                        Case "H50"
                            wdata(0) = 3
                        Case "H70"
                            wdata(0) = 4
                    End Select

                    If wdata(0) > 0 Then
                        ret = _com.WriteDeviceBlock(_ReceptacleType.szLabel, _ReceptacleType.size, wdata)

                        If ret <> 0 Then
                            _ErrorMessage = "Receptacle Typeが書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                            RaiseEvent ComError(Me, New System.EventArgs)
                        End If
                    End If
                End If
                iidx = 3


                If _FillCommand.oldstrVal <> _FillCommand.strVal Or _Licence = False Then
                    _FillCommand.oldstrVal = _FillCommand.strVal

                    wdata = New Integer(_FillCommand.size - 1) {}
                    ' -1 marks an unknown command; "Stop" maps to 0, so the test below uses >= 0
                    ' rather than > 0.
                    wdata(0) = -1
                    Select Case _FillCommand.strVal 'Fill Command
                        Case "Stop"
                            wdata(0) = 0
                        Case "Dyna"
                            wdata(0) = 1
                        Case "Stat"
                            wdata(0) = 2
                        Case "Halt"
                            wdata(0) = 3
                        Case "Abort"
                            wdata(0) = 4
                    End Select

                    If wdata(0) >= 0 Then
                        ret = _com.WriteDeviceBlock(_FillCommand.szLabel, _FillCommand.size, wdata)

                        If ret <> 0 Then
                            _ErrorMessage = "Fill Commandが書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                            RaiseEvent ComError(Me, New System.EventArgs)
                        End If
                    End If
                End If
                iidx = 4


                If _TankVolume.oldstrVal <> _TankVolume.strVal Or _Licence = False Then
                    _TankVolume.oldstrVal = _TankVolume.strVal

                    ' Unlike Soft Version, a non-numeric volume is still written, as 0; numeric
                    ' values are scaled by 10, e.g. "45.5" gives 455.
                    wdata = New Integer(_TankVolume.size - 1) {}
                    wdata(0) = 0
                    If IsNumeric(_TankVolume.strVal) Then
                        wdata(0) = CInt(CDbl(_TankVolume.strVal) * 10)
                    End If
                    ret = _com.WriteDeviceBlock(_TankVolume.szLabel, _TankVolume.size, wdata)

                    If ret <> 0 Then
                        _ErrorMessage = "Tank Volumeが書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                        RaiseEvent ComError(Me, New System.EventArgs)
                    End If
                End If
                iidx = 5


                If _Pressure.oldstrVal <> _Pressure.strVal Or _Licence = False Then
                    _Pressure.oldstrVal = _Pressure.strVal

                    wdata = New Integer(_Pressure.size - 1) {}
                    ' A non-numeric pressure writes nothing; a numeric one is scaled by 10, e.g.
                    ' "3.5" gives 35.
                    If IsNumeric(_Pressure.strVal) Then
                        wdata(0) = CInt(CDbl(_Pressure.strVal) * 10)

                        ret = _com.WriteDeviceBlock(_Pressure.szLabel, _Pressure.size, wdata)

                        If ret <> 0 Then
                            _ErrorMessage = "圧力が書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                            RaiseEvent ComError(Me, New System.EventArgs)
                        End If
                    End If
                End If
                iidx = 6


                If _Temperature.oldstrVal <> _Temperature.strVal Or _Licence = False Then
                    _Temperature.oldstrVal = _Temperature.strVal

                    wdata = New Integer(_Temperature.size - 1) {}
                    If IsNumeric(_Temperature.strVal) Then
                        ' The reading is offset by the constant cTempF and then scaled by 10
                        ' before conversion to an integer.
                        wdata(0) = CInt((CDbl(_Temperature.strVal) - cTempF) * 10)

                        ret = _com.WriteDeviceBlock(_Temperature.szLabel, _Temperature.size, wdata)

                        If ret <> 0 Then
                            _ErrorMessage = "温度が書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                            RaiseEvent ComError(Me, New System.EventArgs)
                        End If
                    End If
                End If
                iidx = 7

                ' The watchdog is written on every connected tick, with no change check and
                ' regardless of Licence.
                wdata = New Integer(_WatchDog.size - 1) {}
                wdata(0) = CInt(_WatchDog.strVal)

                ret = _com.WriteDeviceBlock(_WatchDog.szLabel, _WatchDog.size, wdata)

                If ret <> 0 Then
                    _ErrorMessage = "Watch Dogが書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                    RaiseEvent ComError(Me, New System.EventArgs)
                Else
                    ' Incremented only after a successful write, so the device sees the counter
                    ' advance once per good tick; e.g. "9999" becomes 10000, which exceeds 9999
                    ' and wraps to "0".
                    _WatchDog.strVal = CStr(Integer.Parse(_WatchDog.strVal) + 1)

                    If Integer.Parse(_WatchDog.strVal) > 9999 Then
                        _WatchDog.strVal = "0"
                    End If
                End If
                iidx = 8


                If _ErrorFlag.oldstrVal <> _ErrorFlag.strVal Or _Licence = False Then
                    _ErrorFlag.oldstrVal = _ErrorFlag.strVal
                    wdata = New Integer(_ErrorFlag.size - 1) {}
                    ' CInt throws on a non-numeric flag string, which skips every later stage of
                    ' this tick through the catch.
                    wdata(0) = CInt(_ErrorFlag.strVal)

                    ret = _com.WriteDeviceBlock(_ErrorFlag.szLabel, _ErrorFlag.size, wdata)

                    If ret <> 0 Then
                        _ErrorMessage = "Errorフラグが書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                        RaiseEvent ComError(Me, New System.EventArgs)
                    End If
                End If
                iidx = 9

                If _OptionData.oldstrVal <> _OptionData.strVal Or _Licence = False Then
                    _OptionData.oldstrVal = _OptionData.strVal
                    wdata = New Integer(_OptionData.size - 1) {}
                    ' And evaluates both sides; in VB, Nothing compares equal to "", so both
                    ' Nothing and "" skip this branch and reach the ElseIf, which writes an
                    ' all-zero block.
                    If Not IsNothing(_OptionData.strVal) And _OptionData.strVal <> "" Then
                        bytRes = System.Text.Encoding.GetEncoding(932).GetBytes(_OptionData.strVal)
                        ' Keeps the trailing elements at 0 when the encoded text is shorter than
                        ' size; text longer than size throws in the copy below.
                        For i As Integer = 0 To _OptionData.size - 1
                            wdata(i) = 0
                        Next

                        For i As Integer = 0 To bytRes.Length - 1
                            wdata(i) = bytRes(i)
                        Next

                        ret = _com.WriteDeviceBlock(_OptionData.szLabel, _OptionData.size, wdata)

                        If ret <> 0 Then
                            _ErrorMessage = "Option Dataフラグが書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                            RaiseEvent ComError(Me, New System.EventArgs)
                        End If
                    ElseIf _OptionData.strVal = "" Then
                        For i As Integer = 0 To _OptionData.size - 1
                            wdata(i) = 0
                        Next

                        ret = _com.WriteDeviceBlock(_OptionData.szLabel, _OptionData.size, wdata)

                        If ret <> 0 Then
                            _ErrorMessage = "Option Dataフラグが書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                            RaiseEvent ComError(Me, New System.EventArgs)
                        End If
                    End If
                End If
                iidx = 10

                If _ComConnect.oldstrVal <> _ComConnect.strVal Or _Licence = False Then
                    _ComConnect.oldstrVal = _ComConnect.strVal
                    wdata = New Integer(_ComConnect.size - 1) {}
                    wdata(0) = CInt(_ComConnect.strVal)

                    ret = _com.WriteDeviceBlock(_ComConnect.szLabel, _ComConnect.size, wdata)

                    If ret <> 0 Then
                        _ErrorMessage = "通信確立フラグが書込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                        RaiseEvent ComError(Me, New System.EventArgs)
                    End If
                End If
                iidx = 11
            End If

            If _Connect = True Then

                ' One-element buffer for the single word read at the "Read" label.
                wdata = New Integer(0) {}

                ret = _com.ReadDeviceBlock("Read" & _StartAddress.ToString, 1, wdata)
                If ret = 0 Then
                    ' Any nonzero word means logging is on; on a failed read LoggingStatus keeps
                    ' its previous value.
                    If wdata(0) = 0 Then
                        _LoggingStatus = False
                    Else
                        _LoggingStatus = True
                    End If
                Else
                    _ErrorMessage = "開始フラグが読込できませんでした。 ErrorCode = " & String.Format("0x{0:x8}[Hex]", ret)
                    RaiseEvent ComError(Me, New System.EventArgs)
                End If
            End If
            iidx = 13

            ' On a rising edge, an existing StartTime is kept and EndTime is cleared. On a falling
            ' edge, EndTime is stamped and StartTime is reset, so the next rising edge records a
            ' fresh start.
            If _LoggingStatus <> _LoggingStatusOld Then
                _LoggingStatusOld = _LoggingStatus
                If _LoggingStatus = True Then
                    ' #12:00:00 AM# equals the default DateTime, the same value that assigning
                    ' Nothing produces below.
                    If _StartTime = #12:00:00 AM# Then
                        _StartTime = Now
                    End If
                    _EndTime = Nothing
                Else
                    _EndTime = Now
                    _StartTime = Nothing
                End If
                RaiseEvent ChangeStatus(Me, New System.EventArgs)

            End If
            iidx = 14


            ' The manual flag drives the same StartTime/EndTime pair, so turning either flag off
            ' stamps EndTime and clears StartTime even while the other flag is still on; both can
            ' raise ChangeStatus in one tick.
            If _ManualStatus <> _ManualStatusOld Then
                _ManualStatusOld = _ManualStatus
                If _ManualStatus = True Then
                    If _StartTime = #12:00:00 AM# Then
                        _StartTime = Now
                    End If
                    _EndTime = Nothing
                Else
                    _EndTime = Now
                    _StartTime = Nothing
                End If
                RaiseEvent ChangeStatus(Me, New System.EventArgs)

            End If

            iidx = 15

        Catch ex As Exception
            ' Any exception ends the remaining stages for this tick; the message carries the last
            ' progress index reached.
            _ErrorMessage = ex.Message & ":index = " & iidx.ToString
            RaiseEvent ComError(Me, New System.EventArgs)
        End Try

        ' Re-armed after all work, error or not, so the next tick comes ScanInterval after this
        ' one finishes.
        _timer.Interval = _ScanInterval
        _timer.Enabled = True
    End Sub


End Class


''' <summary>
''' アドレス構造体
''' </summary>
Public Class clsAddressList
    ''' <summary>
    ''' アドレスラベル名
    ''' </summary>
    Public szLabel As String
    ''' <summary>
    ''' 読み取り中に更新するデータを格納するバッファへのポインタ
    ''' </summary>
    Public iData As Integer
End Class

''' <summary>
''' データ構造体
''' </summary>
Public Class clsMxWriteData
    ''' <summary>
    ''' アドレスラベル名
    ''' </summary>
    Public szLabel As String
    ''' <summary>
    ''' デバイス番号
    ''' </summary>
    Public devno As Integer
    ''' <summary>
    ''' データの個数
    ''' </summary>
    Public size As Short
    ''' <summary>
    ''' データに入るString値を入れる　strNumber
    ''' </summary>
    Public strVal As String
    ''' <summary>
    ''' 変更前データ
    ''' </summary>
    Public oldstrVal As String

    ''' <summary>
    ''' 読み取り中に更新するデータを格納するバッファへのポインタ
    ''' </summary>
    Public wdata As Integer()
End Class
''' <summary>
''' 親コンポーネントオプション構造体
''' </summary>
Public Class clsOption
    ''' <summary>
    ''' With default numbering, WinCPU is 0 and MXComponent is 1; comSystem below is a plain
    ''' Integer, so these values must be converted when stored in it or compared with it.
    ''' </summary>
    Public Enum enumcomSystem
        WinCPU
        MXComponent
    End Enum
    ''' <summary>
    ''' ログファイルフラグ
    ''' </summary>
    Private _logFlag As Boolean
    Public Property logFlag() As Boolean
        Get
            Return _logFlag
        End Get
        Set(ByVal value As Boolean)
            _logFlag = value
        End Set
    End Property
    ''' <summary>
    ''' 最大ログファイル数
    ''' </summary>
    Private _logFileMax As Integer
    Public Property logFileMax() As Integer
        Get
            Return _logFileMax
        End Get
        Set(ByVal value As Integer)
            _logFileMax = value
        End Set
    End Property
    ''' <summary>
    ''' コンポーネント用通信方式
    ''' </summary>
    Private _comSystem As Integer
    Public Property comSystem() As Integer
        Get
            Return _comSystem
        End Get
        Set(ByVal value As Integer)
            _comSystem = value
        End Set
    End Property
    ''' <summary>
    ''' 論理局
    ''' </summary>
    Private _logicalNumber As Integer
    Public Property logicalNumber() As Integer
        Get
            Return _logicalNumber
        End Get
        Set(ByVal value As Integer)
            _logicalNumber = value
        End Set
    End Property
End Class
