' Keeps a PLC channel in step with a set of text values. ConnectPLC opens the channel and starts a
' timer. On each tick, values whose text has changed are turned into 16-bit word buffers and
' written with mdSend, and a start flag is read back with mdReceive. Callers put text in each
' clsPlcWriteData's strVal, and the tick compares it with oldstrVal to decide whether to write, so
' clearVal forces a resend. Failures set ErrorMessage and raise PlcError instead of throwing, and
' changes in logging or manual status update StartTime and EndTime and raise ChangeStatus.
Imports System.Diagnostics.Stopwatch

Public Class clsPlc

    ''' <summary>
    ''' Drives _timer_Tick. ConnectPLC and the end of each tick enable it, and DisConnectPLC
    ''' disables it.
    ''' </summary>
    Dim _timer As New Timer
    ''' <summary>
    ''' Runs from one tick to the next, so MeasuredValue holds the real cycle time (ScanInterval
    ''' plus the previous tick's work), not the configured interval.
    ''' </summary>
    Dim sw As New Stopwatch
    Dim _mel_Chan As Int16 = 12 '//チャンネル番号
    Dim _mel_Mode As Int16 = -1 '//モード
    Dim _mel_Path As Int32 '//パス
    ''' <summary>
    ''' Passed with _mel_Path to every mdSend and mdReceive call in the tick.
    ''' </summary>
    Dim _mel_Stno As Int16 = 1 '//局番号
    Public Event ChangeStatus(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PlcError(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim _ErrorMessage As String
    Dim _Connect As Boolean = False
    Dim _LoggingStatus As Boolean
    ''' <summary>
    ''' Holds the status seen on the previous tick, so ChangeStatus is raised once per change rather
    ''' than on every tick.
    ''' </summary>
    Dim _LoggingStatusOld As Boolean = False
    Dim _ManualStatus As Boolean
    Dim _ManualStatusOld As Boolean = False
    Dim _StartDev As Int16
    Dim _StartAddress As Int16
    ''' <summary>
    ''' In milliseconds. It is read at connect time and again at the end of every tick, so a new
    ''' value takes effect from the next tick.
    ''' </summary>
    Dim _ScanInterval As Integer = 100
    ''' <summary>
    ''' Stays 0 on the first tick, because the stopwatch has not yet been started when it is first
    ''' read.
    ''' </summary>
    Dim _MeasuredValue As Integer
    Dim _StartTime As DateTime
    Dim _EndTime As DateTime
    Dim _ProtocolID As New clsPlcWriteData
    Dim _SoftVersion As New clsPlcWriteData
    Dim _ReceptacleType As New clsPlcWriteData
    Dim _TankVolume As New clsPlcWriteData
    Dim _FillCommand As New clsPlcWriteData
    Dim _OptionData As New clsPlcWriteData
    Dim _Pressure As New clsPlcWriteData
    Dim _Temperature As New clsPlcWriteData
    Dim _WatchDog As New clsPlcWriteData
    Dim _ErrorFlag As New clsPlcWriteData
    Dim _ComConnect As New clsPlcWriteData
    Dim _Licence As Boolean

    Public ReadOnly Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    Public ReadOnly Property Connect As Boolean
        Get
            Return _Connect
        End Get
    End Property
    Public Property LoggingStatus() As Boolean
        Get
            Return _LoggingStatus
        End Get
        Set(ByVal value As Boolean)
            _LoggingStatus = value
        End Set
    End Property
    Public Property ManualStatus() As Boolean
        Get
            Return _ManualStatus
        End Get
        Set(ByVal value As Boolean)
            _ManualStatus = value
        End Set
    End Property

    Public Property StartDev() As Int16
        Get
            Return _StartDev
        End Get
        Set(ByVal value As Int16)
            _StartDev = value
        End Set
    End Property
    Public Property StartAddress() As Int16
        Get
            Return _StartAddress
        End Get
        Set(ByVal value As Int16)
            _StartAddress = value
        End Set
    End Property
    Public Property ScanInterval() As Integer
        Get
            Return _ScanInterval
        End Get
        Set(ByVal value As Integer)
            _ScanInterval = value
        End Set
    End Property

    Public ReadOnly Property MeasuredValue() As Integer
        Get
            Return _MeasuredValue
        End Get
    End Property
    Public Property StartTime() As DateTime
        Get
            Return _StartTime
        End Get
        Set(ByVal value As DateTime)
            _StartTime = value
        End Set
    End Property
    Public Property EndTime() As DateTime
        Get
            Return _EndTime
        End Get
        Set(ByVal value As DateTime)
            _EndTime = value
        End Set
    End Property
    ''' <summary>
    ''' Like every clsPlcWriteData setter below, this stores the caller's object itself and then
    ''' reallocates its wdata to size words, so size must be set before assignment and earlier wdata
    ''' contents are lost. Until a setter runs, the default object has no wdata, and the tick fails
    ''' at that field's step.
    ''' </summary>
    Public Property ProtocolID() As clsPlcWriteData
        Get
            Return _ProtocolID
        End Get
        Set(ByVal value As clsPlcWriteData)
            _ProtocolID = value
            ReDim _ProtocolID.wdata(_ProtocolID.size - 1)
        End Set
    End Property
    Public Property SoftVersion() As clsPlcWriteData
        Get
            Return _SoftVersion
        End Get
        Set(ByVal value As clsPlcWriteData)
            _SoftVersion = value
            ReDim _SoftVersion.wdata(_SoftVersion.size - 1)
        End Set
    End Property
    Public Property ReceptacleType() As clsPlcWriteData
        Get
            Return _ReceptacleType
        End Get
        Set(ByVal value As clsPlcWriteData)
            _ReceptacleType = value
            ReDim _ReceptacleType.wdata(_ReceptacleType.size - 1)
        End Set
    End Property
    Public Property TankVolume() As clsPlcWriteData
        Get
            Return _TankVolume
        End Get
        Set(ByVal value As clsPlcWriteData)
            _TankVolume = value
            ReDim _TankVolume.wdata(_TankVolume.size - 1)
        End Set
    End Property
    Public Property FillCommand() As clsPlcWriteData
        Get
            Return _FillCommand
        End Get
        Set(ByVal value As clsPlcWriteData)
            _FillCommand = value
            ReDim _FillCommand.wdata(_FillCommand.size - 1)
        End Set
    End Property
    Public Property OptionData() As clsPlcWriteData
        Get
            Return _OptionData
        End Get
        Set(ByVal value As clsPlcWriteData)
            _OptionData = value
            ReDim _OptionData.wdata(_OptionData.size - 1)
        End Set
    End Property
    Public Property Pressure() As clsPlcWriteData
        Get
            Return _Pressure
        End Get
        Set(ByVal value As clsPlcWriteData)
            _Pressure = value
            ReDim _Pressure.wdata(_Pressure.size - 1)
        End Set
    End Property
    Public Property Temperature() As clsPlcWriteData
        Get
            Return _Temperature
        End Get
        Set(ByVal value As clsPlcWriteData)
            _Temperature = value
            ReDim _Temperature.wdata(_Temperature.size - 1)
        End Set
    End Property
    Public Property WatchDog() As clsPlcWriteData
        Get
            Return _WatchDog
        End Get
        Set(ByVal value As clsPlcWriteData)
            _WatchDog = value
            ReDim _WatchDog.wdata(_WatchDog.size - 1)
        End Set
    End Property
    Public Property ErrorFlag() As clsPlcWriteData
        Get
            Return _ErrorFlag
        End Get
        Set(ByVal value As clsPlcWriteData)
            _ErrorFlag = value
            ReDim _ErrorFlag.wdata(_ErrorFlag.size - 1)
        End Set
    End Property
    Public Property ComConnect() As clsPlcWriteData
        Get
            Return _ComConnect
        End Get
        Set(ByVal value As clsPlcWriteData)
            _ComConnect = value
            ReDim _ComConnect.wdata(_ComConnect.size - 1)
        End Set
    End Property
    ''' <summary>
    ''' While False, every tick rewrites all values even when their text has not changed, because
    ''' each change test is ORed with this flag.
    ''' </summary>
    Public Property Licence() As Boolean
        Get
            Return _Licence
        End Get
        Set(ByVal value As Boolean)
            _Licence = value
        End Set
    End Property

    ''' <summary>
    ''' The handler is attached only here. The timer stays off until ConnectPLC enables it.
    ''' </summary>
    Public Sub New()

        AddHandler _timer.Tick, AddressOf _timer_Tick
    End Sub
    ''' <summary>
    ''' Emptying oldstrVal makes every non-empty strVal differ on the next tick, so those values are
    ''' written again. A strVal of Nothing still compares equal to an empty string in VB, so it is
    ''' not resent. WatchDog is left out because it is written on every tick anyway.
    ''' </summary>
    Public Sub clearVal()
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
    Public Function ConnectPLC() As Boolean
        Dim Result As Short
        '//プロトコル設定
        Result = mdOpen(_mel_Chan, _mel_Mode, _mel_Path)
        ' A result of 0 or 66 from mdOpen is treated as success. Any other value leaves _Connect
        ' False and the timer off.
        If Result <> 0 And Result <> 66 Then
            _ErrorMessage = "MELSECのチャンネルがオープンできませんでした。"
            Return False
        Else
            _ErrorMessage = ""
            _Connect = True
            _timer.Interval = _ScanInterval
            _timer.Enabled = True
            Return True
        End If

    End Function
    ''' <summary>
    ''' Closes the channel and stops the scan timer. ErrorMessage is set if mdClose returns non-zero.
    ''' </summary>
    Public Function DisConnectPLC() As Boolean
        ' On failure _Connect and the timer stay as they were, so ticks keep writing to the
        ' channel.
        Dim Result As Short
        '//プロトコル設定
        Result = mdClose(_mel_Path)
        If Result <> 0 Then
            _ErrorMessage = "MELSECのチャンネルがクローズできませんでした。"
            Return False
        Else
            _ErrorMessage = ""
            _Connect = False
            _timer.Enabled = False
            Return True
        End If
    End Function

    ''' <summary>
    ''' Writes each changed value in a fixed order, always sends the watchdog, reads the start flag,
    ''' then tracks status edges. An mdSend failure only sets ErrorMessage and raises PlcError, and
    ''' later steps still run, so a handler sees only the last message. An exception skips all
    ''' remaining steps up to the catch.
    ''' </summary>
    Private Sub _timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim result As Short
        Dim result2 As Short
        ' Stopped for the whole tick and restarted at the end, so a slow tick is never re-entered
        ' by the next Tick event.
        _timer.Enabled = False
        ' 257 words are allocated, but only readdata(0) is used, by the single-word read below.
        Dim readdata(256) As Int16
        Dim iv As Double
        Dim index As Integer = 0
        sw.Stop()
        _MeasuredValue = sw.ElapsedMilliseconds
        sw.Reset()
        sw.Start()
        Try
            ' Nothing is written or read while disconnected, but the watchdog counter and the
            ' status edge checks below still run.
            If _Connect Then
                If _ProtocolID.oldstrVal <> _ProtocolID.strVal Or _Licence = False Then
                    _ProtocolID.oldstrVal = _ProtocolID.strVal
                    ' Each byte of the code page 932 encoding goes into its own word rather than
                    ' two bytes per word. The encoded text must therefore be no longer than size
                    ' bytes, or the copy goes past wdata and the catch reports index 0.
                    Dim sdata() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(_ProtocolID.strVal)
                    ' Cleared first, so a shorter ID leaves no trailing characters from the one before.
                    For i As Integer = 0 To _ProtocolID.wdata.Length - 1
                        _ProtocolID.wdata(i) = 0
                    Next
                    For i As Integer = 0 To sdata.Length - 1
                        _ProtocolID.wdata(i) = sdata(i)
                    Next
                    ' size * 2 is passed as the length because each Int16 word is two bytes. The
                    ' same pattern holds for every send below.
                    result = mdSend(_mel_Path, _mel_Stno, _ProtocolID.devTyp, _ProtocolID.devno, _ProtocolID.size * 2, _ProtocolID.wdata(0))
                    If result <> 0 Then
                        _ErrorMessage = "Protocol IDが書込できませんでした。ER=" & result.ToString
                        RaiseEvent PlcError(Me, New System.EventArgs)
                    End If

                End If
                index = 1
                If _SoftVersion.oldstrVal <> _SoftVersion.strVal Or _Licence = False Then
                    _SoftVersion.oldstrVal = _SoftVersion.strVal
                    ' oldstrVal is already updated at this point, so non-numeric text is not
                    ' retried until it changes. The exception is when Licence is False.
                    If IsNumeric(_SoftVersion.strVal) Then
                        ' Sent as hundredths. For example, "1.23" becomes 123, and the Double is
                        ' rounded on assignment to the Int16.
                        _SoftVersion.wdata(0) = CDbl(_SoftVersion.strVal) * 100
                        result = mdSend(_mel_Path, _mel_Stno, _SoftVersion.devTyp, _SoftVersion.devno, _SoftVersion.size * 2, _SoftVersion.wdata(0))
                        If result <> 0 Then
                            _ErrorMessage = "Soft Versionが書込できませんでした。ER=" & result.ToString
                            RaiseEvent PlcError(Me, New System.EventArgs)
                        End If
                    End If
                End If
                index = 2
                If _ReceptacleType.oldstrVal <> _ReceptacleType.strVal Or _Licence = False Then
                    _ReceptacleType.oldstrVal = _ReceptacleType.strVal
                    ' H25 to H70 map to codes 1 to 4. Any other text leaves 0, and nothing is sent
                    ' for it.
                    _ReceptacleType.wdata(0) = 0
                    Select Case _ReceptacleType.strVal
                        Case "H25"
                            _ReceptacleType.wdata(0) = 1
                        Case "H35"
                            _ReceptacleType.wdata(0) = 2
                        Case "H50"
                            _ReceptacleType.wdata(0) = 3
                        Case "H70"
                            _ReceptacleType.wdata(0) = 4
                    End Select
                    If _ReceptacleType.wdata(0) > 0 Then
                        result = mdSend(_mel_Path, _mel_Stno, _ReceptacleType.devTyp, _ReceptacleType.devno, _ReceptacleType.size * 2, _ReceptacleType.wdata(0))
                        If result <> 0 Then
                            _ErrorMessage = "Receptacle Typeが書込できませんでした。ER=" & result.ToString
                            RaiseEvent PlcError(Me, New System.EventArgs)
                        End If
                    End If


                End If
                index = 3
                If _FillCommand.oldstrVal <> _FillCommand.strVal Or _Licence = False Then
                    _FillCommand.oldstrVal = _FillCommand.strVal
                    ' -1 marks unrecognised text. Stop to Abort map to 0 to 4, so only a match is
                    ' sent.
                    _FillCommand.wdata(0) = -1
                    Select Case _FillCommand.strVal
                        Case "Stop"
                            _FillCommand.wdata(0) = 0
                        Case "Dyna"
                            _FillCommand.wdata(0) = 1
                        Case "Stat"
                            _FillCommand.wdata(0) = 2
                        Case "Halt"
                            _FillCommand.wdata(0) = 3
                        Case "Abort"
                            _FillCommand.wdata(0) = 4
                    End Select
                    If _FillCommand.wdata(0) >= 0 Then
                        result = mdSend(_mel_Path, _mel_Stno, _FillCommand.devTyp, _FillCommand.devno, _FillCommand.size * 2, _FillCommand.wdata(0))
                        If result <> 0 Then
                            _ErrorMessage = "Fill Commandが書込できませんでした。ER=" & result.ToString
                            RaiseEvent PlcError(Me, New System.EventArgs)
                        End If
                    End If
                End If
                index = 4
                If _TankVolume.oldstrVal <> _TankVolume.strVal Or _Licence = False Then
                    _TankVolume.oldstrVal = _TankVolume.strVal
                    ' Unlike the other numeric fields, non-numeric text still sends 0 here.
                    _TankVolume.wdata(0) = 0
                    If IsNumeric(_TankVolume.strVal) Then
                        iv = CDbl(_TankVolume.strVal) * 10
                        ' Tenths above 32767 cannot fit an Int16, so they are stored as their
                        ' unsigned 16-bit bit pattern. For example, "4000.5" gives 40005, and
                        ' -32769 + (40005 - 32767) = -25531, which reads as 40005 unsigned.
                        If iv > 32767 Then
                            _TankVolume.wdata(0) = -32769 + (iv - 32767)
                        Else
                            _TankVolume.wdata(0) = CShort(iv)
                        End If

                    End If
                    result = mdSend(_mel_Path, _mel_Stno, _TankVolume.devTyp, _TankVolume.devno, _TankVolume.size * 2, _TankVolume.wdata(0))
                    If result <> 0 Then
                        _ErrorMessage = "Tank Volumeが書込できませんでした。ER=" & result.ToString
                        RaiseEvent PlcError(Me, New System.EventArgs)
                    End If
                End If
                index = 5
                If _Pressure.oldstrVal <> _Pressure.strVal Or _Licence = False Then
                    _Pressure.oldstrVal = _Pressure.strVal
                    If IsNumeric(_Pressure.strVal) Then
                        ' Sent in tenths. For example, "12.3" becomes 123.
                        _Pressure.wdata(0) = CDbl(_Pressure.strVal) * 10
                        result = mdSend(_mel_Path, _mel_Stno, _Pressure.devTyp, _Pressure.devno, _Pressure.size * 2, _Pressure.wdata(0))
                        If result <> 0 Then
                            _ErrorMessage = "圧力が書込できませんでした。ER=" & result.ToString
                            RaiseEvent PlcError(Me, New System.EventArgs)
                        End If
                    End If
                End If
                index = 6
                If _Temperature.oldstrVal <> _Temperature.strVal Or _Licence = False Then
                    _Temperature.oldstrVal = _Temperature.strVal
                    If IsNumeric(_Temperature.strVal) Then
                        ' cTempF is subtracted before scaling to tenths, so the word holds the
                        ' offset value, not the raw reading.
                        _Temperature.wdata(0) = (CDbl(_Temperature.strVal) - cTempF) * 10
                        result = mdSend(_mel_Path, _mel_Stno, _Temperature.devTyp, _Temperature.devno, _Temperature.size * 2, _Temperature.wdata(0))
                        If result <> 0 Then
                            _ErrorMessage = "温度が書込できませんでした。ER=" & result.ToString
                            RaiseEvent PlcError(Me, New System.EventArgs)
                        End If
                    End If
                End If
                index = 7
                ' Sent on every tick whether or not it changed. This lets the PLC see each new
                ' counter value.
                _WatchDog.wdata(0) = CShort(_WatchDog.strVal)
                result = mdSend(_mel_Path, _mel_Stno, _WatchDog.devTyp, _WatchDog.devno, _WatchDog.size * 2, _WatchDog.wdata(0))
                If result <> 0 Then
                    _ErrorMessage = "Watch Dogが書込できませんでした。ER=" & result.ToString
                    RaiseEvent PlcError(Me, New System.EventArgs)
                End If
                index = 8
                If _ErrorFlag.oldstrVal <> _ErrorFlag.strVal Or _Licence = False Then
                    _ErrorFlag.oldstrVal = _ErrorFlag.strVal
                    ' CShort rounds numeric text to the nearest whole number. Non-numeric or empty
                    ' text throws, and the catch reports index 8. The same applies to ComConnect
                    ' at index 10.
                    _ErrorFlag.wdata(0) = CShort(_ErrorFlag.strVal)
                    result = mdSend(_mel_Path, _mel_Stno, _ErrorFlag.devTyp, _ErrorFlag.devno, _ErrorFlag.size * 2, _ErrorFlag.wdata(0))
                    If result <> 0 Then
                        _ErrorMessage = "Errorフラグが書込できませんでした。ER=" & result.ToString
                        RaiseEvent PlcError(Me, New System.EventArgs)
                    End If
                End If
                index = 9
                If _OptionData.oldstrVal <> _OptionData.strVal Or _Licence = False Then
                    _OptionData.oldstrVal = _OptionData.strVal
                    ' A strVal of Nothing fails this test but matches the ElseIf, because VB
                    ' compares Nothing equal to "". Both Nothing and empty text therefore send an
                    ' all-zero block.
                    If Not IsNothing(_OptionData.strVal) And _OptionData.strVal <> "" Then
                        Dim sdata() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(_OptionData.strVal)
                        For i As Integer = 0 To _OptionData.wdata.Length - 1
                            _OptionData.wdata(i) = 0
                        Next
                        For i As Integer = 0 To sdata.Length - 1
                            _OptionData.wdata(i) = sdata(i)
                        Next
                        result = mdSend(_mel_Path, _mel_Stno, _OptionData.devTyp, _OptionData.devno, _OptionData.size * 2, _OptionData.wdata(0))
                        If result <> 0 Then
                            _ErrorMessage = "Option Dataが書込できませんでした。ER=" & result.ToString
                            RaiseEvent PlcError(Me, New System.EventArgs)
                        End If
                    ElseIf _OptionData.strVal = "" Then
                        For i As Integer = 0 To _OptionData.wdata.Length - 1
                            _OptionData.wdata(i) = 0
                        Next
                        result = mdSend(_mel_Path, _mel_Stno, _OptionData.devTyp, _OptionData.devno, _OptionData.size * 2, _OptionData.wdata(0))
                        If result <> 0 Then
                            _ErrorMessage = "Option Dataが書込できませんでした。ER=" & result.ToString
                            RaiseEvent PlcError(Me, New System.EventArgs)
                        End If
                    End If

                End If
                index = 10
                If _ComConnect.oldstrVal <> _ComConnect.strVal Or _Licence = False Then
                    _ComConnect.oldstrVal = _ComConnect.strVal
                    _ComConnect.wdata(0) = CShort(_ComConnect.strVal)
                    result = mdSend(_mel_Path, _mel_Stno, _ComConnect.devTyp, _ComConnect.devno, _ComConnect.size * 2, _ComConnect.wdata(0))
                    If result <> 0 Then
                        _ErrorMessage = "通信確立が書込できませんでした。ER=" & result.ToString
                        RaiseEvent PlcError(Me, New System.EventArgs)
                    End If

                End If
                index = 11

            End If

            ' Counts up once per tick, even while disconnected, and wraps from 10000 back to 0. If
            ' strVal is not an integer, Parse throws and the catch reports index 11, or 0 when
            ' disconnected.
            _WatchDog.strVal = Integer.Parse(_WatchDog.strVal) + 1

            If Integer.Parse(_WatchDog.strVal) > 9999 Then
                _WatchDog.strVal = "0"
            End If
            index = 12
            If _Connect Then
                ' Reads one word (2 bytes) of the start flag into readdata(0). Any non-zero value
                ' means logging is on.
                result2 = mdReceive(_mel_Path, _mel_Stno, _StartDev, _StartAddress, 2, readdata(0))
                If result2 <> 0 Then
                    _ErrorMessage = "開始フラグが読込できませんでした。ER=" & result2.ToString
                    RaiseEvent PlcError(Me, New System.EventArgs)
                Else
                    ' When the read fails, _LoggingStatus keeps its previous value.
                    If readdata(0) = 0 Then
                        _LoggingStatus = False
                    Else
                        _LoggingStatus = True
                    End If
                End If
            End If
            index = 13
            ' Only a change from the previous tick counts. Setting LoggingStatus from outside also
            ' triggers this, and the next read may then overwrite it.
            If _LoggingStatus <> _LoggingStatusOld Then
                _LoggingStatusOld = _LoggingStatus
                If _LoggingStatus Then
                    ' #12:00:00 AM# equals the default DateTime that Nothing assigns. An existing
                    ' start time is kept, and a new one is taken only after a stop has cleared it.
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
            index = 14
            ' Shares StartTime and EndTime with the logging status. Whichever status turns on
            ' first sets StartTime, and either one turning off sets EndTime and clears StartTime.
            If _ManualStatus <> _ManualStatusOld Then
                _ManualStatusOld = _ManualStatus
                If _ManualStatus Then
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
            index = 15
        Catch ex As Exception
            ' index names the last step marker passed. For example, index = 7 means the exception
            ' came from the watchdog write.
            _ErrorMessage = ex.Message & ":" & "index = " & index.ToString
            RaiseEvent PlcError(Me, New System.EventArgs)
        End Try
        ' Re-enabled even after an exception, so the cycle continues at the current ScanInterval.
        _timer.Interval = _ScanInterval
        _timer.Enabled = True

    End Sub
End Class
''' <summary>
''' Holds one value bound for the PLC: devTyp and devno are passed to mdSend as its destination, and
''' size is its length in words. strVal is the text set by the caller, oldstrVal the text last
''' handled by the tick, and wdata the word buffer that is sent.
''' </summary>
Public Class clsPlcWriteData
    Public devTyp As Int16
    Public devno As Int16
    Public size As Int16
    Public strVal As String
    Public oldstrVal As String
    ''' <summary>
    ''' Stays Nothing until clsPlc's property setter reallocates it to size elements.
    ''' </summary>
    Public wdata() As Int16
End Class
