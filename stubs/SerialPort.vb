' Stand-in for System.IO.Ports.SerialPort, with the members clsSerial uses. Under Mono the
' framework's port never raises DataReceived and cannot open a pseudo-terminal. This one opens
' PortName as a file (one end of a pseudo-terminal pair that socat makes), reads on a background
' thread and raises DataReceived when bytes wait, as the framework does on Windows. It sits in
' the global namespace, so clsSerial's "New SerialPort" finds it before the imported one.
Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading

Public Class SerialPort
    Public Event DataReceived As SerialDataReceivedEventHandler
    Public Event ErrorReceived As SerialErrorReceivedEventHandler

    Private ReadOnly _received As New Queue(Of Byte)
    Private _stream As FileStream
    Private _stopBits As StopBits = StopBits.One

    Public Property PortName As String
    Public Property BaudRate As Integer = 9600
    Public Property Parity As Parity
    Public Property DataBits As Integer = 8
    Public Property ReadBufferSize As Integer = 4096
    Public Property WriteBufferSize As Integer = 2048
    Public Property ParityReplace As Byte
    Public Property DiscardNull As Boolean
    Public Property RtsEnable As Boolean
    Public Property DtrEnable As Boolean

    Public Property StopBits As StopBits
        Get
            Return _stopBits
        End Get
        Set(value As StopBits)
            If value = StopBits.None Then Throw New ArgumentOutOfRangeException(NameOf(StopBits))
            _stopBits = value
        End Set
    End Property

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return _stream IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property BytesToRead As Integer
        Get
            If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
            SyncLock _received
                Return _received.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>Opens PortName; a missing port throws, as the real one does.</summary>
    Public Sub Open()
        If IsOpen Then Throw New InvalidOperationException("The port is already open.")
        Dim stream As New FileStream(PortName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        _stream = stream
        Dim reader As New Thread(Sub() ReadLoop(stream)) With {.IsBackground = True}
        reader.Start()
    End Sub

    Public Sub Close()
        Dim stream As FileStream = _stream
        _stream = Nothing
        If stream IsNot Nothing Then stream.Dispose()
    End Sub

    Public Sub DiscardInBuffer()
        If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
        SyncLock _received
            _received.Clear()
        End SyncLock
    End Sub

    Public Function ReadByte() As Integer
        If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
        SyncLock _received
            If _received.Count = 0 Then Return -1
            Return _received.Dequeue()
        End SyncLock
    End Function

    Private Sub ReadLoop(stream As FileStream)
        Dim buffer(ReadBufferSize - 1) As Byte
        Try
            Do
                Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
                If count <= 0 OrElse stream IsNot _stream Then Exit Do
                SyncLock _received
                    For i As Integer = 0 To count - 1
                        _received.Enqueue(buffer(i))
                    Next
                End SyncLock
                RaiseEvent DataReceived(Me, CType(Activator.CreateInstance(GetType(SerialDataReceivedEventArgs),
                    BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {SerialData.Chars}, Nothing), SerialDataReceivedEventArgs))
            Loop
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        End Try
    End Sub
End Class
