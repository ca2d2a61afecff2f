' Receives framed text messages from a serial port, checks their CRC, parses pipe-separated
' key=value fields into read-only properties, and tracks whether the sender is connected. ComOpen
' configures and opens the SerialPort from the Com* properties and starts a 500 ms WinForms timer;
' ComClose stops the timer and closes the port. Bytes flow through Com_DataReceived, which
' collects everything between a begin and an end marker, validates it with clsCRC and hands the
' text to ReceveDataSet before raising ReceveEnd. The timer tick and the receive loop both compare
' the time since the last good frame with ErrorTimer to drop the connection, so they share
' _Connect, RecvTimer and the receive buffers. Receive events come from the SerialPort's
' DataReceived thread, while the tick runs on the thread that owns the timer.
Option Explicit On
Imports System.Windows.Forms
Imports System.IO.Ports
Imports System.Text

Public Class clsSerial
    ''' <summary>
    ''' The port's DataReceived and ErrorReceived events and the timer's Tick are wired to this
    ''' class in the constructor.
    ''' </summary>
    Private _serialPort As New SerialPort
    Private _timer As New Timer()
    Private _crc As New clsCRC()

    Public Event ReceveEnd(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ComError(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event CRCError(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ChangeConnect(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' RecvBuff holds the frame payload as text for parsing, and RecvByte holds the same bytes for
    ''' the CRC check. RecvByte is Nothing until a begin marker arrives, and that Nothing is what
    ''' makes an end marker be ignored.
    ''' </summary>
    Private RecvBuff As String
    Private RecvByte() As Byte
    ''' <summary>
    ''' Time of the last frame that passed the CRC check (or of ComOpen); the timeout is measured
    ''' from here.
    ''' </summary>
    Private RecvTimer As Date
    ''' <summary>
    ''' Counts consecutive c_XBOF bytes; any other non-marker byte resets it to zero.
    ''' </summary>
    Private SeqXBOFCount As Integer = 0

    Property ComPort As String
        Get
            Return _ComPort
        End Get
        Set(value As String)
            _ComPort = value
        End Set
    End Property
    Private _ComPort As String

    Property ComBaudrate As String
        Get
            Return _ComBaudrate
        End Get
        Set(value As String)
            _ComBaudrate = value
        End Set
    End Property
    Private _ComBaudrate As String

    Property ComParity As String
        Get
            Return _ComParity
        End Get
        Set(value As String)
            _ComParity = value
        End Set
    End Property
    Private _ComParity As String

    Property ComDataLength As Integer
        Get
            Return _ComDataLength
        End Get
        Set(value As Integer)
            _ComDataLength = value
        End Set
    End Property
    Private _ComDataLength As Integer

    Property ComStopBit As Integer
        Get
            Return _ComStopBit
        End Get
        Set(value As Integer)
            _ComStopBit = value
        End Set
    End Property
    Private _ComStopBit As Integer

    ''' <summary>
    ''' Timeout in milliseconds, compared with TotalMilliseconds since RecvTimer.
    ''' </summary>
    Property ErrorTimer As Integer
        Get
            Return _ErrorTimer
        End Get
        Set(value As Integer)
            _ErrorTimer = value
        End Set
    End Property
    Private _ErrorTimer As Integer

    ReadOnly Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
    End Property
    Private _ErrorMessage As String

    ReadOnly Property ReceveString As String
        Get
            Return _ReceveString
        End Get
    End Property
    ''' <summary>
    ''' Printable view of raw bytes since the last clear, with control characters shown as "?". It
    ''' is emptied at every end marker, whatever the CRC result.
    ''' </summary>
    Private _ReceveString As String = String.Empty

    ReadOnly Property HexDump As String
        Get
            Return _HexDump
        End Get
    End Property
    ''' <summary>
    ''' Each byte is appended as two hex digits plus a comma, so 0x0A adds "0A,". It is only cleared
    ''' by clearMessage, so after a CRC error the next frame's bytes are appended to it.
    ''' </summary>
    Private _HexDump As String

    ReadOnly Property CRCString As String
        Get
            Return _CRCString
        End Get
    End Property
    Private _CRCString As String

    ReadOnly Property ReceveTime As Date
        Get
            Return _ReceveTime
        End Get
    End Property
    Private _ReceveTime As Date

    ReadOnly Property ProtocolID As String
        Get
            Return _ProtocolID
        End Get
    End Property
    Private _ProtocolID As String

    ReadOnly Property SoftVer As String
        Get
            Return _SoftVer
        End Get

    End Property
    Private _SoftVer As String

    ReadOnly Property ReceptacleType As String
        Get
            Return _ReceptacleType
        End Get
    End Property
    Private _ReceptacleType As String

    ReadOnly Property FillCommand As String
        Get
            Return _FillCommand
        End Get
    End Property
    Private _FillCommand As String

    ReadOnly Property TankVolume As String
        Get
            Return _TankVolume
        End Get
    End Property
    Private _TankVolume As String

    ReadOnly property Pressure As String
        Get
            Return _Pressure
        End Get
    End Property
    private _Pressure As string

    ReadOnly property Temperature As String
        Get
            Return _Temperature
        End Get
    End Property
    private _Temperature As string


    ReadOnly Property OptionData As String
        Get
            Return _OptionData
        End Get
    End Property
    Private _OptionData As String

    ReadOnly Property Connect As Boolean
        Get
            Return _Connect
        End Get
    End Property
    Private _Connect As Boolean = False

    ''' <summary>
    ''' Defaults to True; when False, every framed payload is parsed without a CRC check.
    ''' </summary>
    WriteOnly Property CRCCheck As Boolean
        Set(value As Boolean)
            _CRCCheck = value
        End Set
    End Property
    Private _CRCCheck As Boolean = True

    ''' <summary>
    ''' When False, Com_ErrorReceived ignores serial errors entirely.
    ''' </summary>
    WriteOnly Property ComErrorFlag As Boolean
        Set(value As Boolean)
            _ComErrorFlag = value
        End Set
    End Property
    Private _ComErrorFlag As Boolean = True


    Property ErrorJudgeCount As Integer
        Get
            Return _ErrorJudgeCount
        End Get
        Set(value As Integer)
            _ErrorJudgeCount = value
        End Set
    End Property
    Private _ErrorJudgeCount As Integer

    ''' <summary>
    ''' Reset to 0 by each good frame and by a timeout. It is raised by serial errors in any state,
    ''' but by CRC errors only while connected.
    ''' </summary>
    ReadOnly property ErrorCounter As Integer
        Get
            Return _ErrorCounter
        End Get
    End Property
    Private _ErrorCounter As Integer = 0

    ''' <summary>
    ''' Maximum length checked with "&lt;=", so up to OverLength + 1 characters are kept. For
    ''' example, with 2 the lengths 0, 1 and 2 pass, which allows 3 characters.
    ''' </summary>
    property OverLength As Integer
        Get
            Return _OverLength
        End Get
        Set(value As Integer)
            _OverLength = Value
        End Set
    End Property
    private _OverLength As Integer

    Property Licence As Boolean
        Get
            Return _Licence
        End Get
        Set(value As Boolean)
            _Licence = value
        End Set
    End Property
    Private _Licence As Boolean

    Public Sub New()
        AddHandler _serialPort.DataReceived, AddressOf Com_DataReceived
        AddHandler _serialPort.ErrorReceived, AddressOf Com_ErrorReceived
        AddHandler _timer.Tick, AddressOf _timer_Tick

        ' Parsed fields start empty, and pressure and temperature start at "0.0". A later frame
        ' overwrites only the keys it contains.
        _ProtocolID = ""
        _SoftVer = ""
        _ReceptacleType = ""
        _TankVolume = ""
        _FillCommand = ""
        _OptionData = ""

        _Pressure = "0.0"
        _Temperature = "0.0"
    End Sub

    Public Function ComOpen() As Boolean
        Try
            ' Settings are applied only when the port is closed. An already open port keeps its
            ' settings, but the timer is still restarted below.
            If _serialPort.IsOpen = False Then
                With _serialPort
                    .PortName = _ComPort
                    ' The string is converted to an Integer implicitly, so a non-numeric value
                    ' throws and lands in the Catch.
                    .BaudRate = _ComBaudrate

                    ' Any value other than "None" or "Even", including Nothing, selects odd
                    ' parity.
                    If _ComParity = "None" Then
                        .Parity = Parity.None
                    ElseIf _ComParity = "Even" Then
                        .Parity = Parity.Even
                    Else
                        .Parity = Parity.Odd
                    End If

                    .DataBits = _ComDataLength
                    ' The integer is taken as a StopBits enum value, where 1 means One and 2 means
                    ' Two.
                    .StopBits = _ComStopBit

                    .ReadBufferSize = 4096
                    .WriteBufferSize = 4096
                    ' Bytes with a parity error are replaced by the byte for "?".
                    .ParityReplace = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes("?")(0)

                    ' Null文字を切り捨てない
                    .DiscardNull = False

                    ' RTS信号は使用しない
                    .RtsEnable = False

                    ' DTRON
                    .DtrEnable = True

                    ' ポートオープン
                    .Open()
                End With
            End If
            ' Restarting the reference time here keeps an old RecvTimer from causing an immediate
            ' timeout. If Open throws, the timer is not started.
            RecvTimer = Now
            _timer.Interval = 500
            _timer.Enabled = True
            Return True
        Catch ex As Exception
            _ErrorMessage = ex.Message
            Return False
        End Try
    End Function

    Public Function ComClose() As Boolean
        _timer.Enabled = False
        Try
            ' DiscardInBuffer throws when the port is not open, so closing an unopened port
            ' returns False with the message and leaves Connect unchanged.
            _serialPort.DiscardInBuffer()
            If _serialPort.IsOpen Then
                _serialPort.Close()
            End If
            _Connect = False
            Return True
        Catch ex As Exception
            _ErrorMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs every 500 ms while the port is open. It drops the connection if no good frame has
    ''' arrived within ErrorTimer, which covers a sender that stops transmitting, since the check
    ''' inside Com_DataReceived only runs when bytes arrive.
    ''' </summary>
    Private Sub _timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The timer is disabled for the duration of the handler, and re-enabling it starts a fresh
        ' 500 ms interval.
        _timer.Enabled = False
        If _Connect = True Then
            Dim duration As TimeSpan = Now.Subtract(RecvTimer)
            If duration.TotalMilliseconds > _ErrorTimer Then
                _Connect = False

                RecvBuff = ""
                RecvByte = Nothing

                ' On timeout, FillCommand is forced to "Stop" before ChangeConnect is raised, so
                ' handlers read Connect = False together with FillCommand = "Stop".
                _FillCommand = "Stop"
                RaiseEvent ChangeConnect(Me, New EventArgs())
                _ErrorCounter = 0
            End If
        End If
        _timer.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads the bytes available when the event fires, one at a time, and treats each as a begin
    ''' marker, an end marker or payload.
    ''' </summary>
    Private Sub Com_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        If _serialPort.BytesToRead = 0 Then : Exit Sub : End If
        Dim FramFlag As Byte = 0
        Dim IsCRCError = False
        Try
            ' The upper bound is taken once from BytesToRead at loop entry.
            For i As Integer = 0 To _serialPort.BytesToRead - 1
                ' Repeats the timeout check from _timer_Tick per byte, so a late byte arriving
                ' after a silence disconnects before the frame is processed.
                If _Connect Then
                    Dim duration As TimeSpan = Now.Subtract(RecvTimer)
                    If duration.TotalMilliseconds > _ErrorTimer Then
                        _Connect = False

                        RecvBuff = ""
                        RecvByte = Nothing

                        _FillCommand = "Stop"
                        RaiseEvent ChangeConnect(Me, New EventArgs())
                        _ErrorCounter = 0
                    End If
                End If

                IsCRCError = False
                FramFlag = CByte(_serialPort.ReadByte)
                Select Case FramFlag
                    Case c_BOF
                        ' A begin marker discards any partial frame and starts RecvByte with one
                        ' empty slot, so later payload bytes are collected.
                        ReDim RecvByte(0)
                        RecvBuff = ""

                        _ReceveTime = Now
                        _HexDump = _HexDump & Hex(FramFlag).PadLeft(2, "0") & ","
                        Exit Select
                    Case c_EOF
                        ' Anything already queued after the end marker is dropped, so one event
                        ' handles at most one frame.
                        _serialPort.DiscardInBuffer()
                        If Not IsNothing(RecvByte) Then
                            _HexDump = _HexDump & Hex(FramFlag).PadLeft(2, "0") & ","
                            ' The CRC is checked only while _CRCCheck is True, which is the
                            ' default. Otherwise every framed message is accepted.
                            If _CRCCheck Then
                                If Not IsNothing(RecvByte) Then
                                    ' The payload loop always leaves one unused slot at the end,
                                    ' and this removes it. For example, 3 payload bytes give a
                                    ' length of 4, and ReDim to index 2 leaves exactly those 3.
                                    ReDim Preserve RecvByte(RecvByte.Length - 2)
                                    If Not _crc.CheckCRC(RecvByte) Then
                                        _CRCString = _crc.CRCString
                                        IsCRCError = True

                                        ' A CRC failure while disconnected is silent: it neither
                                        ' counts nor raises CRCError.
                                        If _Connect = True Then
                                            _ErrorCounter += 1
                                            _ErrorMessage = "CRC ERROR Occurred"
                                            RaiseEvent CRCError(Me, New EventArgs())
                                        End If
                                    Else
                                        _CRCString = _crc.CRCString
                                        Call ReceveDataSet(RecvBuff)
                                    End If
                                End If
                            Else
                                Call ReceveDataSet(RecvBuff)
                            End If

                            If IsCRCError = False Then
                                RecvTimer = Now
                                _ErrorCounter = 0
                                ' ReceveEnd is raised before clearMessage, so handlers can still
                                ' read HexDump, CRCString and ReceveTime for this frame.
                                ' ChangeConnect follows only on the first good frame after a
                                ' disconnect.
                                RaiseEvent ReceveEnd(Me, New EventArgs())
                                If _Connect = False Then
                                    _Connect = True
                                    RaiseEvent ChangeConnect(Me, New EventArgs())
                                End If
                                clearMessage()
                            End If

                            ' Reset after every end marker, good or bad, so RecvByte becomes
                            ' Nothing and stray payload bytes are not collected until the next
                            ' begin marker.
                            RecvBuff = ""
                            RecvByte = Nothing
                            _ReceveString = ""
                        End If
                        Exit Select
                    Case Else
                        ' This cap limits only the display strings. Bytes beyond it are still
                        ' counted for SeqXBOFCount.
                        If _ReceveString.Length <= _OverLength Then
                            If Char.IsControl(Chr(FramFlag)) Then
                                _ReceveString = _ReceveString & "?"
                            Else
                                _ReceveString = _ReceveString & Chr(FramFlag)
                            End If
                            _HexDump = _HexDump & Hex(FramFlag).PadLeft(2, "0") & ","
                        End If

                        If FramFlag = c_XBOF Then
                            SeqXBOFCount = SeqXBOFCount + 1
                        Else
                            SeqXBOFCount = 0
                        End If

                        ' Payload is collected only after a begin marker and up to the OverLength
                        ' cap. Each byte is written into the trailing empty slot, and then the
                        ' array grows by one.
                        If RecvBuff.Length <= _OverLength Then
                            If Not IsNothing(RecvByte) Then
                                RecvBuff = RecvBuff & Chr(FramFlag)
                                RecvByte(RecvByte.Length - 1) = FramFlag
                                ReDim Preserve RecvByte(RecvByte.Length)
                            End If
                        End If
                        Exit Select
                End Select
            Next
        Catch ex As Exception
            ' Any exception drops the text payload and abandons the rest of this event's bytes.
            ' RecvByte is left as it was.
            RecvBuff = ""
        End Try
    End Sub

    ''' <summary>
    ''' Splits the payload on "|" and assigns each item by its three-character key. For example,
    ''' "ID=A B|MP=1.5|XX=9" sets ProtocolID to "AB" and Pressure to "1.5", ignores the unknown key,
    ''' and leaves all other fields unchanged.
    ''' </summary>
    Private Sub ReceveDataSet(rb As String)
        Dim RecvDatas() As String = rb.Split("|"c)

        If RecvDatas.Length = 0 Then : Exit Sub : End If

        Dim DataItem As String
        Dim DataKey As String
        ' OptionData is cleared for every frame, so unlike the other fields it reflects only the
        ' latest frame.
        _OptionData = ""
        For Each DataItem In RecvDatas
            ' Items of three characters or fewer are skipped, so "MP=" with no value keeps the
            ' previous pressure.
            If DataItem.Length > 3 Then
                DataKey = DataItem.Substring(0, 3)
                If DataKey = "ID=" Then
                    _ProtocolID = DataItem.Substring(3, DataItem.Length - 3)
                    _ProtocolID = _ProtocolID.Replace(" ", "")
                ElseIf DataKey = "VN=" Then
                    _SoftVer = DataItem.Substring(3, DataItem.Length - 3)
                ElseIf DataKey = "RT=" Then
                    _ReceptacleType = DataItem.Substring(3, DataItem.Length - 3)
                ElseIf DataKey = "TV=" Then
                    _TankVolume = DataItem.Substring(3, DataItem.Length - 3)
                ElseIf DataKey = "FC=" Then
                    _FillCommand = DataItem.Substring(3, DataItem.Length - 3)
                ElseIf DataKey = "MP=" Then
                    _Pressure = DataItem.Substring(3, DataItem.Length - 3)
                ElseIf DataKey = "MT=" Then
                    _Temperature = DataItem.Substring(3, DataItem.Length - 3)
                ElseIf DataKey = "OD=" Then
                    _OptionData = DataItem.Substring(3, DataItem.Length - 3)
                End If
            End If
        Next
    End Sub

    Private Sub Com_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs)
        ' The per-type message is stored before ComError is raised, so handlers can read
        ' ErrorMessage.
        If _ComErrorFlag = False Then : Exit Sub : End If

        Select Case e.EventType
            Case SerialError.Frame
                _ErrorMessage = "ハードウェアでフレーム エラーが検出されました。"
                Exit Select
            Case SerialError.Overrun
                _ErrorMessage = "文字バッファのオーバーランが発生しました。次の文字は失われます。"
                Exit Select
            Case SerialError.RXOver
                _ErrorMessage = "入力バッファのオーバーフローが発生しました。入力バッファに空きがないか、EOF (end-of-file) 文字の後に文字を受け取りました。"
                Exit Select
            Case SerialError.RXParity
                _ErrorMessage = "ハードウェアでパリティ エラーが検出されました。 "
                Exit Select
            Case SerialError.TXFull
                _ErrorMessage = "アプリケーションは文字を送信しようとしましたが、出力バッファがいっぱいでした。"
                Exit Select
            Case Else
                _ErrorMessage = "不明なエラー"
                Exit Select
        End Select

        RaiseEvent ComError(Me, New EventArgs())

        ' The counter is incremented after the event, so ComError handlers see the count from
        ' before this error.
        _ErrorCounter += 1
    End Sub

    ''' <summary>
    ''' Called after each good frame, and publicly callable; it resets the per-frame display values.
    ''' </summary>
    Public Sub clearMessage()
        _ReceveString = ""
        _HexDump = ""
        _CRCString = ""
        _ErrorMessage = ""
        ' This literal has no date part, so it equals the zero Date value.
        _ReceveTime = #12:00:00 AM#
    End Sub

End Class
