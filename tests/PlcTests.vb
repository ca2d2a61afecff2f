Imports System.Reflection

' clsPlc (WinCPU mode) and clsMxComp (MX Component mode) as frmMain joins them: loaded from their
' shipped XML files, given the readings of one frame as ViewUpdate sets them and the error flag
' that frmMain_Load sets, connected, and the WinForms timer pumped. The device stand-ins keep the
' PLC's memory in DeviceMemory.txt.
Public Class PlcTests
    Implements IDisposable

    Private ReadOnly _memory As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DeviceMemory.txt")
    Private ReadOnly _plc As IRCom.clsPlc = LoadShipped(Of IRCom.clsPlc)("clsPlc.xml")
    Private ReadOnly _mx As IRCom.clsMxComp = LoadShipped(Of IRCom.clsMxComp)("clsMxComp.xml")
    Private ReadOnly _errors As New List(Of String)

    Public Sub New()
        ' Each test starts from an empty device memory, so words left by an earlier test cannot
        ' satisfy a PumpUntil check.
        File.Delete(_memory)
        AddHandler _plc.PlcError, Sub() _errors.Add(_plc.ErrorMessage)
        AddHandler _mx.ComError, Sub() _errors.Add(_mx.ErrorMessage)
        ' The parameters are Object, so the strVal writes are late-bound and the reading objects
        ' of both classes take the same calls.
        SetReadings(_plc.ProtocolID, _plc.SoftVersion, _plc.ReceptacleType, _plc.TankVolume, _plc.FillCommand, _plc.OptionData, _plc.Pressure, _plc.Temperature)
        SetReadings(_mx.ProtocolID, _mx.SoftVersion, _mx.ReceptacleType, _mx.TankVolume, _mx.FillCommand, _mx.OptionData, _mx.Pressure, _mx.Temperature)
        _plc.ErrorFlag.strVal = "0"
        _mx.ErrorFlag.strVal = "0"
        ' A short scan interval lets several MX Component scans run while a test pumps.
        _mx.ScanInterval = 50
    End Sub

    Private Function Memory() As Dictionary(Of String, String)
        If Not File.Exists(_memory) Then Return New Dictionary(Of String, String)
        ' A missing file reads as no words; keys stay unique because SetMemory rewrites the whole
        ' file from the dictionary, and ToDictionary needs that.
        Return File.ReadAllLines(_memory).Select(Function(line) line.Split("="c)).ToDictionary(Function(pair) pair(0), Function(pair) pair(1))
    End Function

    Private Sub SetMemory(key As String, value As String)
        Dim words As Dictionary(Of String, String) = Memory()
        words(key) = value
        File.WriteAllLines(_memory, words.Select(Function(pair) pair.Key & "=" & pair.Value))
    End Sub

    Private Shared Sub SetReadings(protocolID As Object, softVersion As Object, receptacleType As Object, tankVolume As Object,
                                   fillCommand As Object, optionData As Object, pressure As Object, temperature As Object)
        protocolID.strVal = "AB12"
        softVersion.strVal = "1.23"
        receptacleType.strVal = "H70"
        tankVolume.strVal = "4000"
        fillCommand.strVal = "Dyna"
        optionData.strVal = "xyz"
        pressure.strVal = "35.5"
        temperature.strVal = "298.2"
    End Sub

    ''' <summary>The words one set of readings leaves in the device memory, under one mode's keys.</summary>
    Private Sub AssertScaledReadings(key As Func(Of Integer, String), tankVolume As String, watchDog As String)
        Dim words = Memory()
        Dim word As Func(Of Integer, String) = Function(number) words(key(number))
        ' Text readings go one character code per word and end with a 0 word: AB12 gives 65, 66,
        ' 49, 50, 0.
        Assert.Equal({"65", "66", "49", "50", "0"}, {100, 101, 102, 103, 104}.Select(word))
        ' The soft version 1.23 becomes 123; the tank volume 4000 becomes 40000, held in whatever
        ' form each mode writes it.
        Assert.Equal({"123", "4", tankVolume, "1"}, {112, 113, 114, 115}.Select(word))
        ' Option data xyz gives 120, 121, 122 and the closing 0.
        Assert.Equal({"120", "121", "122", "0"}, {116, 117, 118, 119}.Select(word))
        ' Pressure 35.5 becomes 355, and temperature 298.2 becomes 252, its Celsius value 25.2
        ' times ten.
        Assert.Equal({"355", "252", watchDog, "0", "1"}, {128, 129, 130, 131, 132}.Select(word))
    End Sub

    <Fact>
    Public Sub WinCpuWritesTheScaledReadings()
        _plc.ComConnect.strVal = "1"
        _plc.clearVal()
        Assert.True(_plc.ConnectPLC())
        ' The word in memory lags the counter by one, so when WatchDog reads 2 the written
        ' watchdog word holds 1.
        Assert.True(PumpUntil(Function() _plc.WatchDog.strVal = "2"))
        Assert.Empty(_errors)
        ' Over 32767 the tank volume keeps its unsigned pattern: 40000 is -25536 as a word.
        AssertScaledReadings(Function(number) "13:" & number, "-25536", "1")
        ' A shorter protocol ID leaves none of the longer one behind.
        _plc.ProtocolID.strVal = "X"
        ' X is written as 88; the three words after it read 0, the first as the terminator.
        Assert.True(PumpUntil(Function() Memory()("13:100") = "88"))
        Assert.Equal({"0", "0", "0"}, {"13:101", "13:102", "13:103"}.Select(Function(key) Memory()(key)))
    End Sub

    <Fact>
    Public Sub DisconnectStopsTheScan()
        Assert.True(_plc.ConnectPLC())
        Assert.True(PumpUntil(Function() _plc.WatchDog.strVal = "1"))
        Assert.True(_plc.DisConnectPLC())
        Assert.False(_plc.Connect)
        ' Waiting 400 with a condition that never holds would let several scans run if the timer
        ' were still going; WatchDog staying at 1 shows none did.
        PumpUntil(Function() False, 400)
        Assert.Equal("1", _plc.WatchDog.strVal)
    End Sub

    <Fact>
    Public Sub MxComponentWritesTheScaledReadings()
        _mx.ComConnect.strVal = "1"
        _mx.clearVal()
        Assert.Equal(0, _mx.comOpen())
        Assert.True(PumpUntil(Function() _mx.WatchDog.strVal = "1"))
        Assert.Empty(_errors)
        ' MX Component mode writes 40000 as it stands, where WinCpu mode writes the signed word.
        AssertScaledReadings(Function(number) "Write" & number, "40000", "0")
    End Sub

    <Fact>
    Public Sub WatchDogWrapsAfter9999()
        ' From 9999 the first scan writes 9999, then the counter wraps to 0 instead of reaching
        ' 10000.
        _plc.WatchDog.strVal = "9999"
        Assert.True(_plc.ConnectPLC())
        Assert.True(PumpUntil(Function() _plc.WatchDog.strVal = "0"))
        Assert.Equal("9999", Memory()("13:130"))
    End Sub

    <Fact>
    Public Sub StartFlagStartsAndEndsTheSession()
        Dim changes As Integer = 0
        AddHandler _plc.ChangeStatus, Sub() changes += 1
        Assert.True(_plc.ConnectPLC())
        ' Word 200 is the start flag: raising it fires ChangeStatus once, sets StartTime and
        ' leaves EndTime at MinValue, and lowering it does the reverse.
        SetMemory("13:200", "1")
        Assert.True(PumpUntil(Function() changes = 1))
        Assert.True(_plc.LoggingStatus)
        Assert.NotEqual(Date.MinValue, _plc.StartTime)
        Assert.Equal(Date.MinValue, _plc.EndTime)

        SetMemory("13:200", "0")
        Assert.True(PumpUntil(Function() changes = 2))
        Assert.False(_plc.LoggingStatus)
        Assert.NotEqual(Date.MinValue, _plc.EndTime)
        Assert.Equal(Date.MinValue, _plc.StartTime)
        Assert.Empty(_errors)
    End Sub

    <Fact>
    Public Sub MxStartFlagRaisesChangeStatus()
        Dim changes As Integer = 0
        AddHandler _mx.ChangeStatus, Sub() changes += 1
        Assert.Equal(0, _mx.comOpen())
        ' In MX Component mode the same start flag is the key Read200.
        SetMemory("Read200", "1")
        Assert.True(PumpUntil(Function() changes = 1))
        Assert.True(_mx.LoggingStatus)
        Assert.NotEqual(Date.MinValue, _mx.StartTime)
        SetMemory("Read200", "0")
        Assert.True(PumpUntil(Function() changes = 2))
        Assert.NotEqual(Date.MinValue, _mx.EndTime)
    End Sub

    <Fact>
    Public Sub ReadingThePlcCannotTakeIsReportedWithItsIndex()
        ' Thirteen characters do not fit the protocol ID's twelve words.
        _plc.ProtocolID.strVal = "THIRTEEN-CHAR"
        _mx.ProtocolID.strVal = "THIRTEEN-CHAR"
        ' Each handler keeps the latest message, and the pump waits until both modes have
        ' reported; index 0 here is the protocol ID's place.
        Dim plcError As String = Nothing, mxError As String = Nothing
        AddHandler _plc.PlcError, Sub() plcError = _plc.ErrorMessage
        AddHandler _mx.ComError, Sub() mxError = _mx.ErrorMessage
        Assert.True(_plc.ConnectPLC())
        Assert.Equal(0, _mx.comOpen())
        Assert.True(PumpUntil(Function() plcError IsNot Nothing AndAlso mxError IsNot Nothing))
        Assert.EndsWith(":index = 0", plcError)
        Assert.EndsWith(":index = 0", mxError)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each owner As Object In {_plc, _mx}
            ' The scan timer is a private field, read by reflection and disposed so it stops
            ' ticking after the test; both classes must keep the name _timer.
            Dim timer = CType(owner.GetType().GetField("_timer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner), Timer)
            timer.Dispose()
        Next
    End Sub
End Class
