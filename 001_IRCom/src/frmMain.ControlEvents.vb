' Handles the main form's control events. Leave handlers on the device and address text boxes copy
' checked values into the shared settings objects. Address values go to `_g_PLC` or `_g_MxComp`,
' depending on `_g_Option.comSystem`, while device-type codes always go to `_g_PLC`. Key
' combinations open licence-key entry or show the C: volume serial, and the option dialog saves
' settings and restarts the application when the communication system changes. `ViewTimer`
' refreshes the segment displays from whichever backend is active. When `_g_Licence.LicenceFlag`
' is set, it also copies the values received by `_g_Serial` into both `_g_PLC` and `_g_MxComp`.
Imports MITSUBISHI.Component.DotUtlType
Imports DmitryBrant.CustomControls
Imports System.Management

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windowsイベント関連"

    'ListViewリストビュークリアメニューイベント処理
    Private Sub クリアCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles クリアCToolStripMenuItem.Click
        '全てのアイテムを削除する
        lv.Items.Clear()
    End Sub

    'CRC Modeステータスをセッティング
    Private Sub chkCRC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCRC.CheckedChanged
        ' The CRC setting lives on the shared `_g_Serial` object, so toggling the box takes effect
        ' on that object immediately, with no separate apply step.
        _g_Serial.CRCCheck = chkCRC.Checked
    End Sub

    'Transmission Error Modeステータスをセッティング
    Private Sub chkComError_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkComError.CheckedChanged
        ' Same as the CRC box: the checkbox state is mirrored straight into
        ' `_g_Serial.ComErrorFlag`.
        _g_Serial.ComErrorFlag = chkComError.Checked
    End Sub

    '特定キーアップイベント_ライセンス認証とライセンスキー表示
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Holds the text from the input box; an empty result (blank entry or Cancel) skips
        ' everything below.
        Dim _g_setpass As String
        ' `And` here evaluates every operand. The Ctrl+Alt+L entry is honoured only while
        ' `LicenceDate` differs from the default Date value, so once that date is left at its
        ' default the key does nothing.
        If (e.Control And e.Alt And e.KeyCode = Keys.L) And LicenceDate <> #12:00:00 AM# Then
            _g_setpass = InputBox("ライセンスキー入力を入力して下さい。", "ライセンスキー入力")
            If _g_setpass <> "" Then
                ' The new key is only stored on `_g_Licence` here; it is the restart two lines
                ' down that brings the program up again with it.
                _g_Licence.LicenceString = _g_setpass
                Dim msg3 As String = "システムを再起動します。"
                MessageBox.Show(msg3, "再起動確認")
                ' `SaveData` must run before `Application.Restart`, otherwise the entered key and
                ' all current settings would be lost when the process is replaced.
                SaveData()
                Application.Restart()
            End If
        ElseIf (e.Control And e.Alt And e.KeyCode = Keys.D) Then
            ' Queries WMI for the logical disk C: and reads its `VolumeSerialNumber` property,
            ' which is then shown in a message box for Ctrl+Alt+D.
            Dim wmi As New System.Management.ManagementObject("Win32_LogicalDisk='C:'")
            Dim _g_ser As String
            _g_ser = wmi.Properties("VolumeSerialNumber").Value
            MessageBox.Show(_g_ser, "")
        End If
        'ENTERキー
        If e.KeyCode = Keys.Enter Then
            ' Enter in the scan-interval box moves focus to the error-time box. Leaving
            ' `txtScanInterval` fires its Leave handler, which stores the typed value.
            If txtScanInterval.Focused Then
                txtErrorTime.Focus()
            End If
        End If
    End Sub

    Private Sub txtErrorTime_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtErrorTime.Leave
        ' `IsNumeric` gates the update, so non-numeric text leaves the previous `ErrorTimer`
        ' unchanged. `Val` then converts the text, for example "250" gives 250.
        If IsNumeric(txtErrorTime.Text) Then _g_Serial.ErrorTimer = Val(txtErrorTime.Text)
    End Sub
    Private Sub txtScanInterval_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtScanInterval.Leave
        ' The scan interval is written only to the backend selected by `_g_Option.comSystem`; the
        ' other backend keeps its old value until the mode changes.
        If IsNumeric(txtScanInterval.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.ScanInterval = Val(txtScanInterval.Text)
            Else
                _g_MxComp.ScanInterval = Val(txtScanInterval.Text)
            End If
        End If
    End Sub
    Private Sub txtDevStart_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevStart.Leave
        ' Device-type boxes accept only the codes "13", "4", "1" or "2". Any other text, including
        ' blank, is ignored and the previous type stays in place.
        If txtDevStart.Text = "13" Or txtDevStart.Text = "4" Or txtDevStart.Text = "1" Or txtDevStart.Text = "2" Then
            ' Device types are always written to `_g_PLC`, whatever `comSystem` is; `_g_MxComp` is
            ' not touched by any of the Dev handlers.
            _g_PLC.StartDev = txtDevStart.Text
        End If
    End Sub
    Private Sub txtAdrStart_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrStart.Leave
        ' Address boxes follow one pattern. A numeric check comes first, then the value goes to
        ' `_g_PLC` in WinCPU mode or to `_g_MxComp` otherwise.
        If IsNumeric(txtAdrStart.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.StartAddress = txtAdrStart.Text
            Else
                _g_MxComp.StartAddress = txtAdrStart.Text
            End If
        End If
    End Sub
    Private Sub txtDevProtocolID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevProtocolID.Leave
        ' Same four accepted codes as the other device-type boxes; here the target is the
        ' protocol-ID entry of `_g_PLC`.
        If txtDevProtocolID.Text = "13" Or txtDevProtocolID.Text = "4" Or txtDevProtocolID.Text = "1" Or txtDevProtocolID.Text = "2" Then
            _g_PLC.ProtocolID.devTyp = txtDevProtocolID.Text
        End If
    End Sub
    Private Sub txtAdrProtocolID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrProtocolID.Leave
        If IsNumeric(txtAdrProtocolID.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.ProtocolID.devno = txtAdrProtocolID.Text
            Else
                ' In MX Component mode the address is stored as `devno`, and a label is built by
                ' prefixing "Write". For example, address "100" gives `szLabel` "Write100".
                _g_MxComp.ProtocolID.devno = txtAdrProtocolID.Text
                ' `szLabel` is rebuilt only on this path, so in WinCPU mode the `_g_MxComp` label
                ' keeps whatever value it had before.
                _g_MxComp.ProtocolID.szLabel = "Write" & txtAdrProtocolID.Text
            End If
        End If
    End Sub
    Private Sub txtDevSoftVer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevSoftVer.Leave
        If txtDevSoftVer.Text = "13" Or txtDevSoftVer.Text = "4" Or txtDevSoftVer.Text = "1" Or txtDevSoftVer.Text = "2" Then
            _g_PLC.SoftVersion.devTyp = txtDevSoftVer.Text
        End If
    End Sub
    Private Sub txtAdrSoftVer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrSoftVer.Leave
        If IsNumeric(txtAdrSoftVer.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.SoftVersion.devno = txtAdrSoftVer.Text
            Else
                ' Same as protocol ID: `devno` and the "Write"-prefixed label are both updated
                ' from one numeric entry.
                _g_MxComp.SoftVersion.devno = txtAdrSoftVer.Text
                _g_MxComp.SoftVersion.szLabel = "Write" & txtAdrSoftVer.Text
            End If
        End If
    End Sub
    Private Sub txtDevReceptacleType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevReceptacleType.Leave
        If txtDevReceptacleType.Text = "13" Or txtDevReceptacleType.Text = "4" Or txtDevReceptacleType.Text = "1" Or txtDevReceptacleType.Text = "2" Then
            _g_PLC.ReceptacleType.devTyp = txtDevReceptacleType.Text
        End If
    End Sub
    Private Sub txtAdrReceptacleType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrReceptacleType.Leave
        If IsNumeric(txtAdrReceptacleType.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.ReceptacleType.devno = txtAdrReceptacleType.Text
            Else
                ' Receptacle-type address, MX Component side: for example, "20" sets `devno` "20"
                ' and `szLabel` "Write20".
                _g_MxComp.ReceptacleType.devno = txtAdrReceptacleType.Text
                _g_MxComp.ReceptacleType.szLabel = "Write" & txtAdrReceptacleType.Text
            End If
        End If
    End Sub
    Private Sub txtDevFillCommand_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevFillCommand.Leave
        If txtDevFillCommand.Text = "13" Or txtDevFillCommand.Text = "4" Or txtDevFillCommand.Text = "1" Or txtDevFillCommand.Text = "2" Then
            _g_PLC.FillCommand.devTyp = txtDevFillCommand.Text
        End If
    End Sub
    Private Sub txtAdrFillCommand_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrFillCommand.Leave
        If IsNumeric(txtAdrFillCommand.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.FillCommand.devno = txtAdrFillCommand.Text
            Else
                ' Fill-command address follows the same `devno` plus "Write" label rule as the
                ' other MX Component addresses.
                _g_MxComp.FillCommand.devno = txtAdrFillCommand.Text
                _g_MxComp.FillCommand.szLabel = "Write" & txtAdrFillCommand.Text
            End If
        End If
    End Sub
    Private Sub txtDevTankVolume_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevTankVolume.Leave
        If txtDevTankVolume.Text = "13" Or txtDevTankVolume.Text = "4" Or txtDevTankVolume.Text = "1" Or txtDevTankVolume.Text = "2" Then
            _g_PLC.TankVolume.devTyp = txtDevTankVolume.Text
        End If
    End Sub
    Private Sub txtAdrTankVolume_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrTankVolume.Leave
        If IsNumeric(txtAdrTankVolume.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.TankVolume.devno = txtAdrTankVolume.Text
            Else
                ' Tank-volume address for MX Component; non-numeric text never reaches this line,
                ' so the old `devno` and label stay.
                _g_MxComp.TankVolume.devno = txtAdrTankVolume.Text
                _g_MxComp.TankVolume.szLabel = "Write" & txtAdrTankVolume.Text
            End If

        End If
    End Sub
    Private Sub txtDevPressure_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevPressure.Leave
        If txtDevPressure.Text = "13" Or txtDevPressure.Text = "4" Or txtDevPressure.Text = "1" Or txtDevPressure.Text = "2" Then
            _g_PLC.Pressure.devTyp = txtDevPressure.Text
        End If
    End Sub
    Private Sub txtAdrPressure_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrPressure.Leave
        If IsNumeric(txtAdrPressure.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.Pressure.devno = txtAdrPressure.Text
            Else
                ' Pressure address for MX Component, with label "Write" followed by the entered
                ' number.
                _g_MxComp.Pressure.devno = txtAdrPressure.Text
                _g_MxComp.Pressure.szLabel = "Write" & txtAdrPressure.Text
            End If

        End If
    End Sub
    Private Sub txtDevTemperature_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevTemperature.Leave
        If txtDevTemperature.Text = "13" Or txtDevTemperature.Text = "4" Or txtDevTemperature.Text = "1" Or txtDevTemperature.Text = "2" Then
            _g_PLC.Temperature.devTyp = txtDevTemperature.Text
        End If
    End Sub
    Private Sub txtAdrTemperature_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrTemperature.Leave
        If IsNumeric(txtAdrTemperature.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.Temperature.devno = txtAdrTemperature.Text
            Else
                ' Temperature address for MX Component, same label rule.
                _g_MxComp.Temperature.devno = txtAdrTemperature.Text
                _g_MxComp.Temperature.szLabel = "Write" & txtAdrTemperature.Text
            End If

        End If
    End Sub

    Private Sub txtDevWatchDog_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevWatchDog.Leave
        If txtDevWatchDog.Text = "13" Or txtDevWatchDog.Text = "4" Or txtDevWatchDog.Text = "1" Or txtDevWatchDog.Text = "2" Then
            _g_PLC.WatchDog.devTyp = txtDevWatchDog.Text
        End If
    End Sub
    Private Sub txtAdrWatchDog_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrWatchDog.Leave
        If IsNumeric(txtAdrWatchDog.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.WatchDog.devno = txtAdrWatchDog.Text
            Else
                ' Watchdog address for MX Component; the watchdog value shown by `ViewTimer` comes
                ' from this entry's `strVal`.
                _g_MxComp.WatchDog.devno = txtAdrWatchDog.Text
                _g_MxComp.WatchDog.szLabel = "Write" & txtAdrWatchDog.Text
            End If
        End If
    End Sub
    Private Sub txtDevError_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevError.Leave
        If txtDevError.Text = "13" Or txtDevError.Text = "4" Or txtDevError.Text = "1" Or txtDevError.Text = "2" Then
            _g_PLC.ErrorFlag.devTyp = txtDevError.Text
        End If
    End Sub
    Private Sub txtAdrError_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrError.Leave
        If IsNumeric(txtAdrError.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.ErrorFlag.devno = txtAdrError.Text
            Else
                ' Error-flag address for MX Component, same label rule.
                _g_MxComp.ErrorFlag.devno = txtAdrError.Text
                _g_MxComp.ErrorFlag.szLabel = "Write" & txtAdrError.Text
            End If
        End If
    End Sub
    Private Sub txtDevOptionData_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevOptionData.Leave
        If txtDevOptionData.Text = "13" Or txtDevOptionData.Text = "4" Or txtDevOptionData.Text = "1" Or txtDevOptionData.Text = "2" Then
            _g_PLC.OptionData.devTyp = txtDevOptionData.Text
        End If
    End Sub
    Private Sub txtAdrOptionData_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrOptionData.Leave
        If IsNumeric(txtAdrOptionData.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.OptionData.devno = txtAdrOptionData.Text
            Else
                ' Option-data address for MX Component, same label rule.
                _g_MxComp.OptionData.devno = txtAdrOptionData.Text
                _g_MxComp.OptionData.szLabel = "Write" & txtAdrOptionData.Text
            End If
        End If
    End Sub
    Private Sub txtDevConnect_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevConnect.Leave
        If txtDevConnect.Text = "13" Or txtDevConnect.Text = "4" Or txtDevConnect.Text = "1" Or txtDevConnect.Text = "2" Then
            _g_PLC.ComConnect.devTyp = txtDevConnect.Text
        End If
    End Sub
    Private Sub txtAdrConnect_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdrConnect.Leave
        If IsNumeric(txtAdrConnect.Text) Then
            If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
                _g_PLC.ComConnect.devno = txtAdrConnect.Text
            Else
                ' Connection address for MX Component, same label rule.
                _g_MxComp.ComConnect.devno = txtAdrConnect.Text
                _g_MxComp.ComConnect.szLabel = "Write" & txtAdrConnect.Text
            End If
        End If
    End Sub

    'Manual Start ボタン
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        'Manual Start Execute Check
        If btnStart.Text = "Manual Start" Then
            ' The decision rests only on the button caption: "Manual Start" sets `ManualStatus` on
            ' both backends, and any other caption clears it on both. The caption itself is not
            ' changed here.
            _g_PLC.ManualStatus = True
            _g_MxComp.ManualStatus = True
        Else
            _g_PLC.ManualStatus = False
            _g_MxComp.ManualStatus = False
        End If
    End Sub

    'System OptionBtn
    Private Sub btnOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOption.Click
        Dim mydialog As New frmOption
        Dim comSystemTemp As Integer
        ' `logFileMax` is held in bytes and the dialog shows megabytes; for example, 10485760 /
        ' 1024 / 1024 = 10.
        mydialog.numFileMax.Value = _g_Option.logFileMax / 1024 / 1024
        If _g_Option.logFlag Then
            mydialog.rdbLogOn.Checked = True
            mydialog.numFileMax.Enabled = True
        Else
            mydialog.rdbLogOff.Checked = True
            mydialog.numFileMax.Enabled = False
        End If
        ' The logical number is loaded in both modes but is editable only when MX Component is
        ' selected.
        mydialog.numLogicalNumber.Value = _g_Option.logicalNumber
        Select Case _g_Option.comSystem
            Case clsOption.enumcomSystem.WinCPU
                mydialog.rdbWinCPU.Checked = True
                mydialog.numLogicalNumber.Enabled = False
            Case clsOption.enumcomSystem.MXComponent
                mydialog.rdbMxComp.Checked = True
                mydialog.numLogicalNumber.Enabled = True
        End Select

        ' Nothing is written back unless the dialog returns OK; Cancel leaves every option as it
        ' was.
        If mydialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Converts megabytes back to bytes; for example, 10 * 1024 * 1024 = 10485760.
            _g_Option.logFileMax = mydialog.numFileMax.Value * 1024 * 1024
            ' The log flag is reset first and set again only if the On button is checked, so any
            ' other dialog state means logging off.
            _g_Option.logFlag = False
            If mydialog.rdbLogOn.Checked Then _g_Option.logFlag = True
            ' The previous system is kept so that a change can be detected after the new choice is
            ' written.
            comSystemTemp = _g_Option.comSystem
            _g_Option.logicalNumber = mydialog.numLogicalNumber.Value
            ' WinCPU is the default, replaced only if the MX Component button is checked.
            _g_Option.comSystem = clsOption.enumcomSystem.WinCPU
            If mydialog.rdbMxComp.Checked Then _g_Option.comSystem = clsOption.enumcomSystem.MXComponent
            ' A restart happens only when the communication system changes. Log settings and the
            ' logical number are applied to `_g_Option` without restarting.
            If comSystemTemp <> _g_Option.comSystem Then
                MessageBox.Show("システムを再起動します。", "再起動確認")
                SaveData()
                Application.Restart()
            End If
        End If
    End Sub

#End Region

#Region "画面参照パラメータタイマー関連"

    Private Sub ViewTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewTimer.Tick
        ' The timer is switched off for the whole refresh and switched on again at the end. This
        ' restarts its interval, so the next tick is measured from the end of this one.
        ViewTimer.Enabled = False
        'ライセンス区関連
        If LicenceDate <> #12:00:00 AM# Then
            ' The warning is repeated at most once an hour. After it fires, `LicenceDate` moves to
            ' `Now`, so a warning at time T is followed by the next one no earlier than T plus one
            ' hour.
            If LicenceDate.AddHours(1) < Now Then
                AddMessage("[WARNING]", "WARNING!! None Licence Version", "")
                LicenceDate = Now
            End If
        End If

        '測定値関連
        If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
            ' The display is written only when the value differs, which avoids redrawing the
            ' segment control on every tick. `CDbl` makes the comparison numeric.
            If CDbl(segMeasuredValue.Value) <> _g_PLC.MeasuredValue Then
                segMeasuredValue.Value = _g_PLC.MeasuredValue
            End If
        Else
            If CDbl(segMeasuredValue.Value) <> _g_MxComp.MeasuredValue Then
                segMeasuredValue.Value = _g_MxComp.MeasuredValue
            End If
        End If


        'WatchDog値関連
        If _g_Option.comSystem = clsOption.enumcomSystem.WinCPU Then
            ' Watchdog values are compared as strings and copied only on change, from the backend
            ' matching `comSystem`.
            If segWatchDog.Value <> _g_PLC.WatchDog.strVal Then
                segWatchDog.Value = _g_PLC.WatchDog.strVal
            End If
        Else
            If segWatchDog.Value <> _g_MxComp.WatchDog.strVal Then
                segWatchDog.Value = _g_MxComp.WatchDog.strVal
            End If
        End If

        'ログカウンタ関連
        If segLogCount.Value <> _g_Log.LogCount.ToString Then
            ' `LogCount` is compared as text to the segment value, so the display updates only
            ' when the count changes.
            segLogCount.Value = _g_Log.LogCount.ToString
        End If


        'ライセンス認証がCheck
        If _g_Licence.LicenceFlag Then
            '12byte便
            If _g_Serial.ProtocolID <> "" Then
                ' Each 12-byte field is copied only when `_g_Serial` holds a non-empty string, so
                ' a blank reading keeps the last value. Both backends receive it regardless of
                ' `comSystem`.
                _g_PLC.ProtocolID.strVal = _g_Serial.ProtocolID
                _g_MxComp.ProtocolID.strVal = _g_Serial.ProtocolID
            End If
            If _g_Serial.SoftVer <> "" Then
                ' Software version, copied to both backends under the same non-empty rule.
                _g_PLC.SoftVersion.strVal = _g_Serial.SoftVer
                _g_MxComp.SoftVersion.strVal = _g_Serial.SoftVer
            End If
            If _g_Serial.ReceptacleType <> "" Then
                ' Receptacle type, copied to both backends under the same non-empty rule.
                _g_PLC.ReceptacleType.strVal = _g_Serial.ReceptacleType
                _g_MxComp.ReceptacleType.strVal = _g_Serial.ReceptacleType
            End If
            If _g_Serial.TankVolume <> "" Then
                ' Tank volume, copied to both backends under the same non-empty rule.
                _g_PLC.TankVolume.strVal = _g_Serial.TankVolume
                _g_MxComp.TankVolume.strVal = _g_Serial.TankVolume
            End If
            If _g_Serial.FillCommand <> "" Then
                ' Fill command, copied to both backends under the same non-empty rule.
                _g_PLC.FillCommand.strVal = _g_Serial.FillCommand
                _g_MxComp.FillCommand.strVal = _g_Serial.FillCommand
            End If
            If _g_Serial.OptionData <> "" Then
                ' Option data, copied to both backends under the same non-empty rule.
                _g_PLC.OptionData.strVal = _g_Serial.OptionData
                _g_MxComp.OptionData.strVal = _g_Serial.OptionData
            End If
            '10byteループ
            _g_PLC.Pressure.strVal = _g_Serial.Pressure
            ' Pressure, on the line above, and temperature are copied on every licensed tick with
            ' no empty check, so an empty serial value replaces the previous one in both backends.
            _g_PLC.Temperature.strVal = _g_Serial.Temperature
            _g_MxComp.Pressure.strVal = _g_Serial.Pressure
            _g_MxComp.Temperature.strVal = _g_Serial.Temperature
        End If

        ' Re-enabling here restarts the countdown for the next refresh; the timer stays off for as
        ' long as the body above is running.
        ViewTimer.Enabled = True
    End Sub

#End Region

#Region "インスタンス変数関連(設定ファイル用)"

#End Region

End Class
