Imports System.Diagnostics
Imports System.Threading
Imports System.Xml.Serialization

' Tests share the WinForms message loop and the device memory file, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Helpers
    ''' <summary>Loads a settings file shipped beside the exe, as frmMain's LoadData does.</summary>
    Public Function LoadShipped(Of T)(fileName As String) As T
        Using stream As New FileStream(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fileName), FileMode.Open)
            Return CType(New XmlSerializer(GetType(T)).Deserialize(stream), T)
        End Using
    End Function

    ''' <summary>
    ''' Points the desktop, where the programs write their CSV files, at a new folder of the test's.
    ''' Mono reads HOME once per process, but XDG_DESKTOP_DIR on each call.
    ''' </summary>
    Public Function UseOwnDesktop() As String
        Dim desktop As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "Desktop")
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop)
        Return desktop
    End Function

    ''' <summary>Pumps the WinForms message loop, so its timers tick, until done or timed out.</summary>
    Public Function PumpUntil(done As Func(Of Boolean), Optional timeoutMs As Integer = 5000) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until done()
            If watch.ElapsedMilliseconds > timeoutMs Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function
End Module

''' <summary>
''' A pseudo-terminal pair made by socat: ProgramEnd is the COM port clsSerial opens, and bytes
''' written with Send arrive there as the vehicle's infrared side sends them.
''' </summary>
Public Class VehicleLink
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly _socat As Process
    Private ReadOnly _vehicle As FileStream

    Public ReadOnly Property ProgramEnd As String

    Public Sub New()
        Directory.CreateDirectory(_folder)
        ProgramEnd = Path.Combine(_folder, "ircom")
        Dim vehicleEnd As String = Path.Combine(_folder, "vehicle")
        _socat = Process.Start(New ProcessStartInfo("socat",
            $"pty,raw,echo=0,link={ProgramEnd} pty,raw,echo=0,link={vehicleEnd}") With {.UseShellExecute = False})
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until File.Exists(ProgramEnd) AndAlso File.Exists(vehicleEnd)
            If watch.ElapsedMilliseconds > 5000 Then Throw New TimeoutException("socat made no pty pair")
            Thread.Sleep(20)
        Loop
        _vehicle = New FileStream(vehicleEnd, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
    End Sub

    Public Sub Send(bytes As Byte())
        _vehicle.Write(bytes, 0, bytes.Length)
        _vehicle.Flush()
    End Sub

    ''' <summary>C0, the fields, the CRC of the fields (each special byte escaped), C1.</summary>
    Public Shared Function Frame(fields As String, Optional crcDelta As Integer = 0) As Byte()
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes(fields)
        Dim crc As Integer = (New IRCom.clsCRC().CalcCRC16(data) + crcDelta) And &HFFFF
        Dim bytes As New List(Of Byte) From {&HC0}
        bytes.AddRange(data)
        For Each b As Byte In {CByte(crc >> 8), CByte(crc And &HFF)}
            If b = &HFF OrElse b = &HC0 OrElse b = &HC1 OrElse b = &H7D Then
                bytes.Add(&H7D)
                bytes.Add(CByte(b Xor &H20))
            Else
                bytes.Add(b)
            End If
        Next
        bytes.Add(&HC1)
        Return bytes.ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _vehicle.Dispose()
        If Not _socat.HasExited Then _socat.Kill()
        _socat.WaitForExit()
        Directory.Delete(_folder, True)
    End Sub
End Class
