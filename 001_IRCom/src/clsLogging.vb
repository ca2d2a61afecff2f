''' <summary>
''' Samples a set of current readings at a fixed timer interval into an in-memory list and writes
''' the list to a numbered CSV file on the desktop. Callers update the string properties as values
''' arrive, and each tick copies all of them into a new clsLogData row stamped with the current
''' time. LogStart clears the list, records a first row and starts the timer, and LogEnd stops the
''' timer and records a final row. LogSave then writes the header and rows and empties the list on
''' success. Growth past cLogOver stops the timer and raises LogError with ErrorMessage set.
''' </summary>
Public Class clsLogging
    ''' <summary>
    ''' A Windows Forms timer, so Tick and therefore AddLog run on the UI thread.
    ''' </summary>
    Private _timer As New Timer
    ''' <summary>
    ''' Raised by AddLog once the row limit is passed; ErrorMessage holds the text.
    ''' </summary>
    Public Event LogError(ByVal sender As Object, ByVal e As System.EventArgs)
    Private _StartDate As DateTime
    Private _EndDate As DateTime
    ''' <summary>
    ''' The readings default to "0" so that rows taken before any update still hold a value that
    ''' LogSave can convert to a number for pressure and temperature.
    ''' </summary>
    Private _ProtocolID As String = "0"
    Private _SoftVersion As String = "0"
    Private _ReceptacleType As String = "0"
    Private _TankVolume As String = "0"
    Private _FillCommand As String = "0"
    Private _OptionData As String = "0"
    Private _Pressure As String = "0"
    Private _Temperature As String = "0"
    ''' <summary>
    ''' Holds rows in capture order; it is cleared by LogStart and by a successful LogSave.
    ''' </summary>
    Private _LogData As New List(Of clsLogData)

    ''' <summary>
    ''' Set by AddLog on overflow and by LogSave on a write failure; it is not reset when later
    ''' calls succeed, so it can hold an older message.
    ''' </summary>
    Private _ErrorMessage As String

#Region "Public Property"
    Public Property StartDate() As DateTime
        Get
            Return _StartDate
        End Get
        Set(value As DateTime)
            _StartDate = value
        End Set
    End Property
    Public Property EndDate() As DateTime
        Get
            Return _EndDate
        End Get
        Set(value As DateTime)
            _EndDate = value
        End Set
    End Property
    Public Property ProtocolID() As String
        Get
            Return _ProtocolID
        End Get
        Set(value As String)
            _ProtocolID = value
        End Set
    End Property
    Public Property SoftVersion() As String
        Get
            Return _SoftVersion
        End Get
        Set(value As String)
            _SoftVersion = value
        End Set
    End Property
    Public Property ReceptacleType() As String
        Get
            Return _ReceptacleType
        End Get
        Set(value As String)
            _ReceptacleType = value
        End Set
    End Property
    Public Property TankVolume() As String
        Get
            Return _TankVolume
        End Get
        Set(value As String)
            _TankVolume = value
        End Set
    End Property
    Public Property FillCommand() As String
        Get
            Return _FillCommand
        End Get
        Set(value As String)
            _FillCommand = value
        End Set
    End Property
    Public Property OptionData() As String
        Get
            Return _OptionData
        End Get
        Set(value As String)
            _OptionData = value
        End Set
    End Property
    Public Property Pressure() As String
        Get
            Return _Pressure
        End Get
        Set(value As String)
            _Pressure = value
        End Set
    End Property
    Public Property Temperature() As String
        Get
            Return _Temperature
        End Get
        Set(value As String)
            _Temperature = value
        End Set
    End Property
    Public ReadOnly Property LogCount() As Integer
        Get
            Return LogData.Count
        End Get
    End Property
    ''' <summary>
    ''' Returns the list itself, not a copy, so changes made through it alter what LogSave writes.
    ''' </summary>
    Public ReadOnly Property LogData() As List(Of clsLogData)
        Get
            Return _LogData
        End Get
    End Property
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property
#End Region

    Public Sub New()

        AddHandler _timer.Tick, AddressOf Timer_Tick

        ' The value is in milliseconds, and the timer stays disabled until LogStart.
        _timer.Interval = cLoggingTimer
    End Sub

    Public Sub LogStart()
        ' Rows left by a failed save belong to the session before, so a new session starts empty.
        _LogData.Clear()
        AddLog()
        ' The timer is enabled after the first row, so that row is taken at once rather than one
        ' interval later.
        _timer.Enabled = True
    End Sub
    Public Sub LogEnd()
        ' Stopping the timer first keeps a tick from adding a row after the final one.
        _timer.Enabled = False
        ' The final row is skipped at the limit, so it never pushes the list past cLogOver.
        If _LogData.Count < cLogOver Then
            AddLog()
        End If
    End Sub
    Public Function LogSave() As Boolean
        Dim _SaveFilePath As String
        Dim _SaveFileNumber As Integer
        Dim _Result As Boolean

        'ファイル名生成
        _SaveFilePath = MakeLogFilePath()
        ' FreeFile picks an unused VB file number, which FileClose in Finally releases.
        _SaveFileNumber = FreeFile()

        ' The wait cursor is restored after the Try whether or not the save succeeded.
        Dim oldCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Try
            'ファイルオープン
            FileOpen(_SaveFileNumber, _SaveFilePath, OpenMode.Output)
            ' Characters that are not format codes are copied as they are, so the line is the
            ' label, a comma, then the timestamp, which forms a two-field CSV row.
            PrintLine(_SaveFileNumber, Format(_StartDate, "充填開始時間,yyyy/MM/dd HH:mm:ss"))
            PrintLine(_SaveFileNumber, Format(_EndDate, "充填終了時間,yyyy/MM/dd HH:mm:ss"))
            PrintLine(_SaveFileNumber, "データ取得日,データ取得時間,プロトコルID,ソフトウェアバージョン,容器種類,タンク容量,フィルコマンド,オプションデータ,圧力,温度")
            'データ書き込み
            For i As Integer = 0 To _LogData.Count - 1
                ' The comma inside the format string splits date and time into two columns, and
                ' the trailing comma starts the next column.
                Print(_SaveFileNumber, Format(_LogData.Item(i).LogDate, "yyyy/MM/dd,HH:mm:ss,"))
                Print(_SaveFileNumber, _LogData.Item(i).ProtocolID & ",")
                Print(_SaveFileNumber, _LogData.Item(i).SoftVersion & ",")
                Print(_SaveFileNumber, _LogData.Item(i).ReceptacleType & ",")
                Print(_SaveFileNumber, _LogData.Item(i).TankVolume & ",")
                Print(_SaveFileNumber, _LogData.Item(i).FillCommand & ",")
                Print(_SaveFileNumber, _LogData.Item(i).OptionData & ",")
                ' CDbl throws on a non-numeric pressure; the save then ends through the Catch with
                ' ErrorMessage set, leaving a file that holds the rows written so far.
                Print(_SaveFileNumber, Format(CDbl(_LogData.Item(i).Pressure), "0.0") & ",")
                ' The temperature string is converted to a number before cTempF is subtracted, and
                ' the result is printed to one decimal.
                PrintLine(_SaveFileNumber, Format(_LogData.Item(i).Temperature - cTempF, "0.0"))
            Next
            _Result = True

        Catch ex As Exception
            _ErrorMessage = ex.Message
            _Result = False
        Finally
            'ファイルクローズ
            FileClose(_SaveFileNumber)
        End Try
        ' The list is cleared only after a successful save, so a failed save can be tried again.
        Cursor.Current = oldCursor
        '格納場所を空にしておく
        If _Result Then _LogData.Clear()
        Return _Result

    End Function
    ''' <summary>
    ''' 使われていないファイル名を返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeLogFilePath() As String
        ' The path takes the form Desktop\Csv\<year>年<month>月\<yyyyMMdd>-NNN.csv.
        Dim csvPath As String
        'デスクトップフォルダパスを取得
        csvPath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "Csv")

        'Csvフォルダ生成
        csvPath = IO.Path.Combine(csvPath, Format(Now, "yyyy年MM月"))
        If My.Computer.FileSystem.DirectoryExists(csvPath) = False Then
            ' Also creates a missing Csv folder; this runs before the Try in LogSave, so a failure
            ' here reaches the caller instead of setting ErrorMessage.
            My.Computer.FileSystem.CreateDirectory(csvPath)
        End If
        csvPath = IO.Path.Combine(csvPath, Format(Now, "yyyyMMdd") & "-")
        Dim SearchFilePath As String = ""

        ' The first free suffix from 001 to 999 is chosen; for example, with -001 and -002 present
        ' the result ends -003. If all 999 exist, the loop ends on -999, and LogSave's Output open
        ' overwrites it.
        For i As Integer = 1 To 999
            SearchFilePath = csvPath & CStr(i).PadLeft(3, "0") & ".csv"
            If My.Computer.FileSystem.FileExists(SearchFilePath) = False Then
                Exit For
            End If
        Next
        Return SearchFilePath
    End Function
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AddLog()
    End Sub
    ''' <summary>
    ''' LogDataに追加して、PCDataに新データを格納する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddLog()
        'PCDataに新データを追加する。
        If _LogData.Count > cLogOver Then
            _ErrorMessage = "ロギングデータがオーバーフローしました。"
            RaiseEvent LogError(Me, New System.EventArgs)
            _timer.Enabled = False
        Else
            'ログデータにデータを記録する
            Dim _AddData As New clsLogData
            _AddData.LogDate = Now
            _AddData.ProtocolID = _ProtocolID
            _AddData.SoftVersion = _SoftVersion
            _AddData.ReceptacleType = _ReceptacleType
            _AddData.TankVolume = _TankVolume
            _AddData.FillCommand = _FillCommand
            _AddData.OptionData = _OptionData
            ' Copies the current strings, so later property changes leave rows already stored
            ' unchanged.
            _AddData.Pressure = _Pressure
            _AddData.Temperature = _Temperature
            _LogData.Add(_AddData)
        End If
    End Sub

End Class
''' <summary>
''' One captured row; every reading stays the string it was set with, and LogSave converts pressure
''' and temperature only when writing.
''' </summary>
Public Class clsLogData
    Public LogDate As DateTime
    Public ProtocolID As String
    Public SoftVersion As String
    Public ReceptacleType As String
    Public TankVolume As String
    Public FillCommand As String
    Public OptionData As String
    Public Pressure As String
    Public Temperature As String
End Class
