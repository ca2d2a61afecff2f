' A fuelling session through clsLogging as frmMain joins it: readings set as ViewUpdate sets them,
' LogStart and LogEnd as Plc_ChangeStatus calls them, then LogSave.
Public Class LoggingTests
    Private ReadOnly _desktop As String = UseOwnDesktop()
    Private ReadOnly _log As New IRCom.clsLogging

    Public Sub New()
        _log.ProtocolID = "AB12"
        _log.SoftVersion = "1.23"
        _log.ReceptacleType = "H70"
        _log.TankVolume = "4000"
        _log.FillCommand = "Dyna"
        _log.OptionData = "xyz"
        _log.Pressure = "35.5"
        _log.Temperature = "298.2"
    End Sub

    ''' <summary>
    ''' The folder and file name come from the current clock rather than from StartDate, so the 2026
    ''' session below still lands in today's folder; number is the three-digit suffix, 001 for the
    ''' first save of the day.
    ''' </summary>
    Private Function CsvPath(number As String) As String
        Return Path.Combine(_desktop, "Csv", Format(Now, "yyyy年MM月"), Format(Now, "yyyyMMdd") & "-" & number & ".csv")
    End Function

    <Fact>
    Public Sub SessionIsSavedToTheNextFreeCsv()
        ' The start is fixed so the first CSV line can be compared exactly; the end five minutes
        ' later gives 09:35:00 on the second line.
        Dim start As New Date(2026, 12, 16, 9, 30, 0)
        _log.StartDate = start
        _log.LogStart()
        _log.Pressure = "36"
        _log.EndDate = start.AddMinutes(5)
        _log.LogEnd()
        ' LogStart and LogEnd each add one row, taken from the readings at that moment, so the
        ' pressure change between them shows only in the second row.
        Assert.Equal(2, _log.LogCount)
        Assert.True(_log.LogSave(), _log.ErrorMessage)
        Assert.Equal(0, _log.LogCount)

        Dim lines As String() = File.ReadAllLines(CsvPath("001"), Text.Encoding.Default)
        Assert.Equal(5, lines.Length)
        Assert.Equal("充填開始時間,2026/12/16 09:30:00", lines(0))
        Assert.Equal("充填終了時間,2026/12/16 09:35:00", lines(1))
        Assert.Equal("データ取得日,データ取得時間,プロトコルID,ソフトウェアバージョン,容器種類,タンク容量,フィルコマンド,オプションデータ,圧力,温度", lines(2))
        ' Temperature 298.2 is written as 25.2, that is 273 less, while pressure 35.5 keeps its
        ' text and 36 in the next row gets one decimal, 36.0.
        Assert.EndsWith(",AB12,1.23,H70,4000,Dyna,xyz,35.5,25.2", lines(3))
        Assert.EndsWith(",36.0,25.2", lines(4))
        Assert.Matches("^\d{4}/\d{2}/\d{2},\d{2}:\d{2}:\d{2},", lines(3))

        ' A second session on the same day goes to the next suffix, 002, instead of overwriting
        ' 001.
        _log.LogStart()
        _log.LogEnd()
        Assert.True(_log.LogSave())
        Assert.True(File.Exists(CsvPath("002")))
    End Sub

    <Fact>
    Public Sub PressureThatIsNoNumberFailsTheSaveAndKeepsTheRows()
        _log.Pressure = "--"
        _log.LogStart()
        _log.LogEnd()
        Assert.False(_log.LogSave())
        Assert.False(String.IsNullOrEmpty(_log.ErrorMessage))
        ' A failed save keeps the two rows instead of clearing them, yet LogStart drops them, so
        ' nothing carries into the next file.
        Assert.Equal(2, _log.LogCount)
        ' The next session starts with its own rows only.
        _log.LogStart()
        Assert.Equal(1, _log.LogCount)
    End Sub

    <Fact>
    Public Sub SamplingPast3600RowsRaisesLogError()
        Dim errors As Integer = 0
        AddHandler _log.LogError, Sub() errors += 1
        _log.LogStart()
        ' Copying the start row 3599 times brings the list to 3600 rows without waiting through
        ' 3599 ticks.
        _log.LogData.AddRange(Enumerable.Repeat(_log.LogData(0), 3599))
        ' The timer's tick still adds the row after 3600, and raises LogError on the one after.
        Assert.True(PumpUntil(Function() errors = 1))
        Assert.Equal(3601, _log.LogCount)
        _log.LogEnd()
        ' LogEnd adds no row once the limit has been passed, so the count stays at 3601.
        Assert.Equal(3601, _log.LogCount)
    End Sub
End Class
