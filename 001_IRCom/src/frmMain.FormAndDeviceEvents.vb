' Handles the main form's startup, shutdown and device events. On load it restores six settings
' objects from XML files in the startup folder, checks version and licence, and opens the serial
' port. It then connects to the PLC through one of two links, chosen by _g_Option.comSystem. Each
' _g_Serial receive runs ViewUpdate, which copies every decoded field to the screen, to both
' _g_PLC and _g_MxComp, and to _g_Log; three handlers derive the error flag by the same counter
' rule. Status changes from either PLC object start or stop logging, and closing the form stops
' the timer, saves all settings and closes the port and the active link.
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Xml
Imports System.Xml.Serialization

Partial Public Class frmMain

    ''' <summary>
    ''' Startup order matters: settings must be loaded before the licence checks read _g_Licence,
    ''' and the port and link must be open before ViewTimer is enabled.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Turns off the WinForms check that throws when a control is touched from a thread other
        ' than the one that created it; the handlers below write to labels and lamps directly
        ' without Invoke.
        Control.CheckForIllegalCrossThreadCalls = False

        ' Double buffering on the message list reduces flicker as AddMessage keeps adding rows.
        EnableDoubleBuffering(lv)

        '設定データ取り込み
        LoadData()

        'Version
        Dim ver As String = CStr(FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart) & _
                            CStr(FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart) & _
                            CStr(FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileBuildPart)

        'Activation
        If (System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) <> System.Windows.Forms.Keys.Shift Then
            ' ver joins the parts with no separators, so major 1, minor 2, build 3 gives "123".
            ' Holding Shift at startup skips both this check and activation.
            If Not _g_Licence.VersionJudge(ver) Then
                MessageBox.Show("バージョンの違うファイルが存在します。", "バージョンエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
            ' When not activated, the program ends whether or not the dialog is confirmed; a
            ' confirmed key is stored and saved so the next start can pass this check.
            If Not _g_Licence.ActivationJudge Then
                Dim frm As frmActivation = New frmActivation
                ' The dialog is prefilled with the stored product key so the user only enters the
                ' activation key.
                frm.txtProductKey.Text = _g_Licence.ProductKey
                If frm.ShowDialog() = DialogResult.OK Then
                    _g_Licence.ActivationString = frm.txtActivationKey.Text
                    MessageBox.Show("システムを再起動して下さい。", "再起動確認")
                    ' SaveData runs before End because End terminates the process at once and
                    ' FormClosed, which also saves, never runs.
                    SaveData()
                End If
                End
            End If
        End If
        ' An unlicensed copy keeps running but is marked: a warning row, a red list background and
        ' a title suffix.
        If Not _g_Licence.LicenceJudge Then
            AddMessage("[WARNING]", "WARNING!! None Licence Version", "")
            lv.BackColor = Color.Red
            Me.Text = Me.Text & " - None Licence Version"
            ' Records the current time in LicenceDate on the unlicensed path only.
            LicenceDate = Now()
        Else

            ' Unlike ver, this form uses dots, so 1, 2, 3 gives "1.2.3" for the title and start
            ' message.
            Dim ver2 As String = CStr(FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart) & _
                                 "." & _
                                 CStr(FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart) & _
                                 "." & _
                                 CStr(FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileBuildPart)

            Me.Text = Me.Text & " Ver " & ver2
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                Me.Text = Me.Text & "( WinCPU Mode )"
            Else
                Me.Text = Me.Text & "( MX Component Mode )"
            End If
            Me.Text = Me.Text & " by Dalvedor Co,Ltd."
            AddMessage("[SYSTEM]", "Program Start", "Start Program Ver " & ver2)
        End If

        ' The same licence flag is handed to the serial object and to both PLC objects, whichever
        ' link is used.
        _g_PLC.Licence = _g_Licence.LicenceFlag
        _g_Serial.Licence = _g_Licence.LicenceFlag

        _g_MxComp.Licence = _g_Licence.LicenceFlag

        'Serial Connection

        txtErrorTime.Text = _g_Serial.ErrorTimer

        'Open---------------------------------------------------------------------------------------

        If Not _g_Serial.ComOpen Then
            ' A failed port open sets the error flag to "1" on both PLC objects so the PLC side
            ' sees the fault from the start.
            AddMessage("[ERROR]", "COM Open Error:" & _g_Serial.ErrorMessage, "")
            _g_PLC.ErrorFlag.strVal = "1"
            _g_MxComp.ErrorFlag.strVal = "1"
        Else
            AddMessage("[SYSTEM]", "COM Open Success", "")
            _g_PLC.ErrorFlag.strVal = "0"
            _g_MxComp.ErrorFlag.strVal = "0"
        End If

        'Option-------------------------------------------------------------------------------------
        _g_Serial.CRCCheck = chkCRC.Checked
        ' The CRC and error options are taken from the check boxes after the port opens, so their
        ' values at load apply.
        _g_Serial.ComErrorFlag = chkComError.Checked

        'PLC----------------------------------------------------------------------------------------
        If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
            ' WinCPU mode shows both the device type and the address for each mapped value, while
            ' the other branch shows only addresses.
            txtDevStart.Text = _g_PLC.StartDev
            txtAdrStart.Text = _g_PLC.StartAddress
            txtScanInterval.Text = _g_PLC.ScanInterval
            segMeasuredValue.Value = _g_PLC.MeasuredValue

            'Protocol ID--------------------------------------------------------------------------------
            txtDevProtocolID.Text = _g_PLC.ProtocolID.devTyp
            txtAdrProtocolID.Text = _g_PLC.ProtocolID.devno

            'Soft Version-------------------------------------------------------------------------------
            txtDevSoftVer.Text = _g_PLC.SoftVersion.devTyp
            txtAdrSoftVer.Text = _g_PLC.SoftVersion.devno

            'Receptacle Type----------------------------------------------------------------------------
            txtDevReceptacleType.Text = _g_PLC.ReceptacleType.devTyp
            txtAdrReceptacleType.Text = _g_PLC.ReceptacleType.devno

            'Fill Command-------------------------------------------------------------------------------
            txtDevFillCommand.Text = _g_PLC.FillCommand.devTyp
            txtAdrFillCommand.Text = _g_PLC.FillCommand.devno

            'Tank Volume--------------------------------------------------------------------------------
            txtDevTankVolume.Text = _g_PLC.TankVolume.devTyp
            txtAdrTankVolume.Text = _g_PLC.TankVolume.devno

            'Pressure-----------------------------------------------------------------------------------
            txtDevPressure.Text = _g_PLC.Pressure.devTyp
            txtAdrPressure.Text = _g_PLC.Pressure.devno

            'Temperature--------------------------------------------------------------------------------
            txtDevTemperature.Text = _g_PLC.Temperature.devTyp
            txtAdrTemperature.Text = _g_PLC.Temperature.devno

            'WatchDog-----------------------------------------------------------------------------------
            txtDevWatchDog.Text = _g_PLC.WatchDog.devTyp
            txtAdrWatchDog.Text = _g_PLC.WatchDog.devno

            'Error--------------------------------------------------------------------------------------
            txtDevError.Text = _g_PLC.ErrorFlag.devTyp
            txtAdrError.Text = _g_PLC.ErrorFlag.devno

            'OptionData--------------------------------------------------------------------------------
            txtDevOptionData.Text = _g_PLC.OptionData.devTyp
            txtAdrOptionData.Text = _g_PLC.OptionData.devno

            'ComConnect--------------------------------------------------------------------------------
            txtDevConnect.Text = _g_PLC.ComConnect.devTyp
            txtAdrConnect.Text = _g_PLC.ComConnect.devno

            ' Values are cleared before connecting so no stale readings from the settings file
            ' reach the PLC.
            _g_PLC.clearVal()

            'plc Connection

            'Open---------------------------------------------------------------------------------------

            If Not _g_PLC.ConnectPLC Then
                ' A failed PLC connection is only logged; the form keeps running and FormClosed
                ' disconnects only when _g_PLC.Connect is true.
                AddMessage("[ERROR]", "PLC Open Error:" & _g_PLC.ErrorMessage, "")
            Else
                AddMessage("[SYSTEM]", "PLC Open Success", "")
            End If
        Else

            'MX Component--------------------------------------------
            txtAdrStart.Text = _g_MxComp.StartAddress
            ' This branch has no device type fields and no start device, so txtDevStart and the
            ' txtDev boxes keep their designer values.
            txtScanInterval.Text = _g_MxComp.ScanInterval
            segMeasuredValue.Value = _g_MxComp.MeasuredValue

            'Protocol ID--------------------------------------------------------------------------------
            txtAdrProtocolID.Text = _g_MxComp.ProtocolID.devno

            'Soft Version-------------------------------------------------------------------------------
            txtAdrSoftVer.Text = _g_MxComp.SoftVersion.devno

            'Receptacle Type----------------------------------------------------------------------------
            txtAdrReceptacleType.Text = _g_MxComp.ReceptacleType.devno

            'Fill Command-------------------------------------------------------------------------------
            txtAdrFillCommand.Text = _g_MxComp.FillCommand.devno

            'Tank Volume--------------------------------------------------------------------------------
            txtAdrTankVolume.Text = _g_MxComp.TankVolume.devno

            'Pressure-----------------------------------------------------------------------------------
            txtAdrPressure.Text = _g_MxComp.Pressure.devno

            'Temperature--------------------------------------------------------------------------------
            txtAdrTemperature.Text = _g_MxComp.Temperature.devno

            'WatchDog-----------------------------------------------------------------------------------
            txtAdrWatchDog.Text = _g_MxComp.WatchDog.devno

            'Error--------------------------------------------------------------------------------------
            txtAdrError.Text = _g_MxComp.ErrorFlag.devno

            'OptionData--------------------------------------------------------------------------------
            txtAdrOptionData.Text = _g_MxComp.OptionData.devno

            'ComConnect--------------------------------------------------------------------------------
            txtAdrConnect.Text = _g_MxComp.ComConnect.devno

            ' The logical number comes from clsOption.xml and is set before comOpen.
            _g_MxComp.logicalNumber = _g_Option.logicalNumber
            ' clearVal runs after logicalNumber is set and before comOpen, matching the order in
            ' the WinCPU branch.
            _g_MxComp.clearVal()

            'plc Connection

            'Open---------------------------------------------------------------------------------------
            Dim _ret As Integer = _g_MxComp.comOpen()
            ' comOpen returns 0 on success; any other code is shown as eight hex digits, so 255
            ' appears as "0x000000ff[Hex]".
            If _ret = 0 Then
                AddMessage("[SYSTEM]", "MX Component Opne Success", "")
            Else
                AddMessage("[ERROR]", "MX Component Open Error : Code=" & String.Format("0x{0:x8}[Hex]", _ret), "")
            End If
        End If
        ' The view timer starts only after the serial port and the chosen link have been opened or
        ' have failed.
        ViewTimer.Enabled = True

        ' Paints a white-to-black vertical gradient the size of the start button into a bitmap
        ' that becomes the button image.
        Dim btnBmp As New Bitmap(btnStart.Width, btnStart.Height)
        Dim btnG As Graphics = Graphics.FromImage(btnBmp)
        Dim btnImg As New Drawing2D.LinearGradientBrush( _
          btnG.VisibleClipBounds, Color.White, Color.Black, _
            Drawing2D.LinearGradientMode.Vertical)
        btnG.FillRectangle(btnImg, btnG.VisibleClipBounds)
        btnStart.Image = btnBmp
        ' The brush and Graphics are disposed once drawing is done; the bitmap is not, because the
        ' button keeps using it as its Image.
        btnImg.Dispose()
        btnG.Dispose()

    End Sub

    ''' <summary>
    ''' DoubleBuffered is a protected property of Control, so it is set through reflection with
    ''' NonPublic and Instance binding on the control's runtime type.
    ''' </summary>
    Public Shared Sub EnableDoubleBuffering(ByVal control As Control)
        control.GetType().InvokeMember( _
            "DoubleBuffered", _
            System.Reflection.BindingFlags.NonPublic Or _
            System.Reflection.BindingFlags.Instance Or _
            System.Reflection.BindingFlags.SetProperty, _
            Nothing, _
            control, _
            New Object() {True})
    End Sub

    ''' <summary>
    ''' Asks for confirmation; answering No cancels the close and leaves everything running.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If MsgBox("本システムを終了してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "終了確認") = MsgBoxResult.No Then
            e.Cancel = True
        End If
        ' A full collection, a wait for finalizers and a second collection reclaim objects freed
        ' by finalizers; this runs whether or not the close was cancelled.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The timer stops first so no view update runs while settings are saved and connections
        ' are closed.
        ViewTimer.Enabled = False
        ' Saving here persists all six settings objects, including any values changed while
        ' running.
        SaveData()
        If Not _g_Serial.ComClose Then
            AddMessage("[ERROR]", "COM Close Error:" & _g_Serial.ErrorMessage, "")
        End If
        ' Only the link chosen by comSystem is closed, and only when its Connect property reports
        ' an open connection.
        If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
            If _g_PLC.Connect Then
                If Not _g_PLC.DisConnectPLC Then
                    AddMessage("[ERROR]", "PLC Close Error:" & _g_PLC.ErrorMessage, "")
                End If
            End If
        Else
            If _g_MxComp.Connect Then
                ' comClose reports success as 0, the same convention as comOpen.
                If Not _g_MxComp.comClose = 0 Then
                    AddMessage("[ERROR]", "MX Component Close Error:" & _g_MxComp.ErrorMessage, "")
                End If
            End If
        End If
        AddMessage("[SYSTEM]", "Program End", "")
    End Sub

    ''' <summary>
    ''' All six files are read inside one Try, so an exception in one stops the rest from loading,
    ''' and those objects keep whatever values they already had.
    ''' </summary>
    Private Sub LoadData()

        Try
            ' The licence file comes first so the checks in frmMain_Load have their data.
            loadSerialize(Of clsLicence)("licence.xml", _g_Licence)
            loadSerialize(Of clsSerial)("clsSerial.xml", _g_Serial)
            loadSerialize(Of clsPlc)("clsPlc.xml", _g_PLC)
            loadSerialize(Of clsLogging)("clsLogging.xml", _g_Log)
            loadSerialize(Of clsOption)("clsOption.xml", _g_Option)
            loadSerialize(Of clsMxComp)("clsMxComp.xml", _g_MxComp)
        Catch ex As Exception
            MessageBox.Show("クラスデータの取得に失敗しました。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads one settings object from an XML file in the startup folder and assigns it through the
    ''' ByRef argument. A missing file leaves the caller's object unchanged.
    ''' </summary>
    Private Sub loadSerialize(Of T)(ByVal _fp As String, ByRef _cls As T)
        Dim filename As String = Path.Combine(Application.StartupPath, _fp)
        Dim serializer As New XmlSerializer(GetType(T))
        Dim obj As Object = Nothing

        ' If deserialising throws, the stream is still disposed in Finally, _cls is not assigned,
        ' and the exception reaches LoadData.
        If My.Computer.FileSystem.FileExists(filename) Then
            Dim Stream As New FileStream(filename, FileMode.Open)
            Try
                obj = serializer.Deserialize(Stream)
            Finally
                If Stream IsNot Nothing Then
                    Stream.Dispose()
                End If
            End Try
            ' The result arrives as Object and is converted to T on assignment.
            _cls = obj
        End If

    End Sub

    ''' <summary>
    ''' Saves in the same order as LoadData. An exception stops the remaining files from being
    ''' written and shows one error box.
    ''' </summary>
    Private Sub SaveData()

        Try
            saveSerialize(Of clsLicence)("licence.xml", _g_Licence)
            saveSerialize(Of clsSerial)("clsSerial.xml", _g_Serial)
            saveSerialize(Of clsPlc)("clsPlc.xml", _g_PLC)
            saveSerialize(Of clsLogging)("clsLogging.xml", _g_Log)
            saveSerialize(Of clsOption)("clsOption.xml", _g_Option)
            saveSerialize(Of clsMxComp)("clsMxComp.xml", _g_MxComp)
        Catch ex As Exception
            MessageBox.Show("クラスデータの保存に失敗しました。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub saveSerialize(Of T)(ByVal _fp As String, ByRef _cls As T)
        Dim filename As String = Path.Combine(Application.StartupPath, _fp)
        Dim serializer As New XmlSerializer(GetType(T))
        Dim obj As Object = _cls
        ' FileMode.Create replaces any existing file, so each save fully rewrites that object's
        ' XML.
        Using Stream As New FileStream(filename, FileMode.Create)
            serializer.Serialize(Stream, obj)
        End Using
    End Sub

    ''' <summary>
    ''' Non-numeric input is ignored and the display keeps its last value. Other conversion errors
    ''' are swallowed too.
    ''' </summary>
    Private Sub ViewPressure(ByVal _v As String)
        If Not IsNumeric(_v) Then Exit Sub
        Try
            Dim dat As Double = CDbl(_v)
            ' Shows one decimal place, so "12.34" displays as "12.3".
            SegPress.Value = dat.ToString("0.0")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ViewTemperature(ByVal _v As String)
        If Not IsNumeric(_v) Then Exit Sub
        Try
            Dim dat As Double = CDbl(_v)
            SegTempK.Value = dat.ToString("0.0")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs after each received message: shows the raw text, optionally logs it, refreshes all
    ''' values, then re-derives the error flag.
    ''' </summary>
    Private Sub Serial_ReceveEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _g_Serial.ReceveEnd

        'Receve data
        lblRevData.Text = _g_Serial.ReceveString
        ' The logged entry adds the hex dump and CRC string to the timestamped text, for example
        ' "[12:30:05.120],[...]".
        If chkReceveData.Checked Then
            If _g_Serial.ReceveString.Length > 0 Then
                AddMessage("[Receve]", _g_Serial.ReceveTime.ToString("[HH:mm:ss.fff],") & "[" & _g_Serial.ReceveString & "]", _g_Serial.ReceveTime.ToString("[HH:mm:ss.fff],") & "[" & _g_Serial.ReceveString & "]," & _g_Serial.HexDump & _g_Serial.CRCString)
            End If
        End If
        ViewUpdate()

        ' The flag turns on one count early: with ErrorJudgeCount 5 it becomes "1" once
        ' ErrorCounter reaches 4, and only while the port is connected. VB's And evaluates both
        ' sides.
        If _g_Serial.ErrorCounter >= _g_Serial.ErrorJudgeCount - 1 And _g_Serial.Connect Then
            _g_PLC.ErrorFlag.strVal = "1"
            _g_MxComp.ErrorFlag.strVal = "1"
        Else
            _g_PLC.ErrorFlag.strVal = "0"
            _g_MxComp.ErrorFlag.strVal = "0"
        End If
        ' The label is written only when the value changes, to avoid needless repaints on every
        ' message.
        If lblValErrorFlag.Text <> _g_PLC.ErrorFlag.strVal Then lblValErrorFlag.Text = _g_PLC.ErrorFlag.strVal

    End Sub

    ''' <summary>
    ''' Copies each field decoded by _g_Serial to its label, to both PLC objects whatever the mode,
    ''' and to _g_Log. The single Try means an exception in one field skips every field after it for
    ''' that message.
    ''' </summary>
    Private Sub ViewUpdate()
        Try
            'ProtocolID
            If lblValProtocolID.Text <> _g_Serial.ProtocolID Then lblValProtocolID.Text = _g_Serial.ProtocolID
            ' Both PLC objects get every value so the active link always has current data,
            ' whichever mode is selected.
            _g_PLC.ProtocolID.strVal = _g_Serial.ProtocolID
            _g_MxComp.ProtocolID.strVal = _g_Serial.ProtocolID
            _g_Log.ProtocolID = _g_Serial.ProtocolID
            'ソフトウェアVer
            If lblValSoftVer.Text <> _g_Serial.SoftVer Then lblValSoftVer.Text = _g_Serial.SoftVer
            _g_PLC.SoftVersion.strVal = _g_Serial.SoftVer
            _g_MxComp.SoftVersion.strVal = _g_Serial.SoftVer
            _g_Log.SoftVersion = _g_Serial.SoftVer
            'レセプタクル種類表示
            If lblValReceptacleType.Text <> _g_Serial.ReceptacleType Then lblValReceptacleType.Text = _g_Serial.ReceptacleType
            _g_PLC.ReceptacleType.strVal = _g_Serial.ReceptacleType
            _g_MxComp.ReceptacleType.strVal = _g_Serial.ReceptacleType
            _g_Log.ReceptacleType = _g_Serial.ReceptacleType
            'TankVolume
            If lblValTankVolume.Text <> _g_Serial.TankVolume Then lblValTankVolume.Text = _g_Serial.TankVolume
            _g_PLC.TankVolume.strVal = _g_Serial.TankVolume
            _g_MxComp.TankVolume.strVal = _g_Serial.TankVolume
            _g_Log.TankVolume = _g_Serial.TankVolume

            If lblValFillCommand.Text <> _g_Serial.FillCommand Then lblValFillCommand.Text = _g_Serial.FillCommand
            _g_PLC.FillCommand.strVal = _g_Serial.FillCommand
            _g_MxComp.FillCommand.strVal = _g_Serial.FillCommand
            _g_Log.FillCommand = _g_Serial.FillCommand

            If lblValOptionData.Text <> _g_Serial.OptionData Then lblValOptionData.Text = _g_Serial.OptionData
            _g_PLC.OptionData.strVal = _g_Serial.OptionData
            _g_MxComp.OptionData.strVal = _g_Serial.OptionData
            _g_Log.OptionData = _g_Serial.OptionData

            ' Pressure is redrawn only when the string differs from the cached _valPressure, but
            ' it is still passed on to the PLC and log on every call.
            If _valPressure <> _g_Serial.Pressure Then
                ViewPressure(_g_Serial.Pressure)
                _valPressure = _g_Serial.Pressure
            End If
            _g_PLC.Pressure.strVal = _g_Serial.Pressure         'PLC書込み用にそのまま格納
            _g_MxComp.Pressure.strVal = _g_Serial.Pressure         'PLC書込み用にそのまま格納
            _g_Log.Pressure = _g_Serial.Pressure

            ' The cache is updated before segTemp is computed, so if CDbl throws here, the PLC and
            ' log temperature steps are skipped for this message and the next call treats the
            ' value as already shown.
            If _valTemperature <> _g_Serial.Temperature Then
                ViewTemperature(_g_Serial.Temperature)
                _valTemperature = _g_Serial.Temperature
                ' segTemp shows the reading minus cTempF, rounded to one decimal place.
                segTemp.Value = (CDbl(_g_Serial.Temperature) - cTempF).ToString("0.0")
            End If
            _g_PLC.Temperature.strVal = _g_Serial.Temperature   'PLC書込み用にそのまま格納
            _g_MxComp.Temperature.strVal = _g_Serial.Temperature   'PLC書込み用にそのまま格納
            _g_Log.Temperature = _g_Serial.Temperature
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same threshold rule as Serial_ReceveEnd so the flag is identical whichever event
    ''' reports the error.
    ''' </summary>
    Private Sub serial_CRCError(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _g_Serial.CRCError
        If _g_Serial.ErrorCounter >= _g_Serial.ErrorJudgeCount - 1 And _g_Serial.Connect Then
            _g_PLC.ErrorFlag.strVal = "1"
            _g_MxComp.ErrorFlag.strVal = "1"
        Else
            _g_PLC.ErrorFlag.strVal = "0"
            _g_MxComp.ErrorFlag.strVal = "0"
        End If
        If lblValErrorFlag.Text <> _g_PLC.ErrorFlag.strVal Then lblValErrorFlag.Text = _g_PLC.ErrorFlag.strVal

        ' The log entry keeps the hex dump and CRC string, which clearMessage then resets for the
        ' next message.
        AddMessage("[ERROR]", "CRC ERROR", "CRC ERROR," & _g_Serial.HexDump & "," & _g_Serial.CRCString)
        _g_Serial.clearMessage()
        ' DoEvents lets the form repaint and process pending messages after the error row is
        ' added.
        Application.DoEvents()
    End Sub

    Private Sub serial_ComError(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _g_Serial.ComError
        If _g_Serial.ErrorCounter >= _g_Serial.ErrorJudgeCount - 1 And _g_Serial.Connect Then
            _g_PLC.ErrorFlag.strVal = "1"
            _g_MxComp.ErrorFlag.strVal = "1"
        Else
            _g_PLC.ErrorFlag.strVal = "0"
            _g_MxComp.ErrorFlag.strVal = "0"
        End If
        If lblValErrorFlag.Text <> _g_PLC.ErrorFlag.strVal Then lblValErrorFlag.Text = _g_PLC.ErrorFlag.strVal
        AddMessage("[ERROR]", "Com ERROR:" & _g_Serial.ErrorMessage, "")
        _g_Serial.clearMessage()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' On disconnect, the connect flag and error flag both go to "0", so a disconnected port never
    ''' reports an error to the PLC. The current fill command is pushed to both PLC objects and the
    ''' log.
    ''' </summary>
    Private Sub serial_ChangeConnect(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _g_Serial.ChangeConnect
        If Not _g_Serial.Connect Then
            lampConnect.SetOff()
            _g_PLC.ComConnect.strVal = "0"
            _g_PLC.ErrorFlag.strVal = "0"
            _g_MxComp.ComConnect.strVal = "0"
            _g_MxComp.ErrorFlag.strVal = "0"
            lblValErrorFlag.Text = _g_PLC.ErrorFlag.strVal
            lblValFillCommand.Text = _g_Serial.FillCommand
            _g_PLC.FillCommand.strVal = _g_Serial.FillCommand
            _g_MxComp.FillCommand.strVal = _g_Serial.FillCommand
            _g_Log.FillCommand = _g_Serial.FillCommand
            AddMessage("[SYSTEM]", "Com DisConnect", "")
        Else
            ' On connect, only the lamp and the connect flag change; the error flag is left to the
            ' threshold rule in the receive and error handlers.
            lampConnect.SetOn()
            _g_PLC.ComConnect.strVal = "1"
            _g_MxComp.ComConnect.strVal = "1"
            AddMessage("[SYSTEM]", "Com Connect", "")
        End If
        GC.Collect()
    End Sub

    ''' <summary>
    ''' A status change starts logging when either LoggingStatus or ManualStatus is set, and
    ''' otherwise stops logging and saves it. _g_MxComp_ChangeStatus mirrors this, so changes should
    ''' be made in both.
    ''' </summary>
    Private Sub Plc_ChangeStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _g_PLC.ChangeStatus
        If _g_PLC.LoggingStatus Or _g_PLC.ManualStatus Then
            lampStart.SetOn()
            lblStartTime.Text = _g_PLC.StartTime.ToString("yyyy/MM/dd HH:mm:ss")
            lblEndTime.Text = "----/--/-- --:--:--"
            AddMessage("[EVENT]", "Logging Start", "")
            btnStart.Text = "Manual Stop"
            'PLC開始時間欄をログ開始時間に設定
            _g_Log.StartDate = _g_PLC.StartTime
            _g_Log.LogStart()
        Else
            lampStart.SetOff()
            lblEndTime.Text = _g_PLC.EndTime.ToString("yyyy/MM/dd HH:mm:ss")
            AddMessage("[EVENT]", "Logging Stop", "")
            btnStart.Text = "Manual Start"
            'PLC終了時間欄をログ終了時間に設定
            _g_Log.EndDate = _g_PLC.EndTime
            ' EndDate is set first and LogEnd runs before LogSave, so the saved log includes its
            ' end time.
            _g_Log.LogEnd()
            If _g_Log.LogSave Then
                AddMessage("[EVENT]", "Logging Data Save Success", "")
            Else
                AddMessage("[ERROR]", "Logging Data Save Error:" & _g_Log.ErrorMessage, "")
            End If
        End If

    End Sub

    Private Sub Plc_Error(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _g_PLC.PlcError
        AddMessage("[ERROR]", "PLC ERROR:" & _g_PLC.ErrorMessage, "")
    End Sub


    ''' <summary>
    ''' Same start and stop sequence as Plc_ChangeStatus, reading the times and status from
    ''' _g_MxComp.
    ''' </summary>
    Private Sub _g_MxComp_ChangeStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _g_MxComp.ChangeStatus
        If _g_MxComp.LoggingStatus Or _g_MxComp.ManualStatus Then
            lampStart.SetOn()
            lblStartTime.Text = _g_MxComp.StartTime.ToString("yyyy/MM/dd HH:mm:ss")
            lblEndTime.Text = "----/--/-- --:--:--"
            AddMessage("[EVENT]", "Logging Start", "")
            btnStart.Text = "Manual Stop"
            'PLC開始時間欄をログ開始時間に設定
            _g_Log.StartDate = _g_MxComp.StartTime
            _g_Log.LogStart()
        Else
            lampStart.SetOff()
            lblEndTime.Text = _g_MxComp.EndTime.ToString("yyyy/MM/dd HH:mm:ss")
            AddMessage("[EVENT]", "Logging Stop", "")
            btnStart.Text = "Manual Start"
            'PLC終了時間欄をログ終了時間に設定
            _g_Log.EndDate = _g_MxComp.EndTime
            _g_Log.LogEnd()
            If _g_Log.LogSave Then
                AddMessage("[EVENT]", "Logging Data Save Success", "")
            Else
                AddMessage("[ERROR]", "Logging Data Save Error:" & _g_Log.ErrorMessage, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only logs the message; this handler does not change the error flag or the connection state.
    ''' </summary>
    Private Sub _g_MxComp_ComError(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _g_MxComp.ComError
        AddMessage("[Error]", "MX Component Error : Message=" & _g_MxComp.ErrorMessage, "")
    End Sub

    ''' <summary>
    ''' Logging faults are only reported in the message list; logging state is left unchanged.
    ''' </summary>
    Private Sub Log_Error(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _g_Log.LogError
        AddMessage("[ERROR]", "Logging ERROR:" & _g_Log.ErrorMessage, "")
    End Sub

End Class
