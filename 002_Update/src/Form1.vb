' Updates the IRCom.exe in a user-chosen folder with the copy that sits beside this program. On
' load, the bundled executable's version is read into _ver. On the button click, the user picks
' the install folder, and licence.xml there is read into _g_Licence. LicenceJudge must then pass
' and the target IRCom.exe must exist. After that, MakeVersion receives _ver, the executable is
' overwritten and the licence object is written back. Failures show a message and either end the
' application or close the form.
Imports System.IO
Imports System.Xml.Serialization


Public Class Form1
    ''' <summary>
    ''' Starts as a fresh instance, is replaced by LoadData when licence.xml exists, and is the
    ''' object SaveData writes back.
    ''' </summary>
    Public _g_Licence As New clsLicence
    Public LicenceDate As Date = Nothing
    '------------------------------------------------------------------------------
    '機能：フォームロード処理
    '備考：
    '------------------------------------------------------------------------------
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim _vi As FileVersionInfo = FileVersionInfo.GetVersionInfo(Path.Combine(Application.StartupPath, "IRCom.exe"))
        ' Parts are joined without separators, so version 1.2.3 gives "123", and 1.23.4 and 12.3.4
        ' both give "1234".
        _ver = _vi.FileMajorPart & _vi.FileMinorPart & _vi.FileBuildPart
        Label1.Text = "Ver " & _vi.FileVersion & "へのバージョンを開始します。"
    End Sub
    ''' <summary>
    ''' Filled in Form1_Load, so it is set before the button can be clicked.
    ''' </summary>
    Private _ver As String
    '------------------------------------------------------------------------------
    '機能：バージョンアップ処理
    '引数：なし
    '戻値：なし
    '備考：ボタン押下時
    '------------------------------------------------------------------------------
    Private Sub btnGetTrigger_Click(sender As System.Object, e As System.EventArgs) Handles btnGetTrigger.Click
        Try
            Dim ofd As New FolderBrowserDialog
            ofd.Description = "車輌通信システムのフォルダを指定してください。"
            ofd.RootFolder = Environment.SpecialFolder.Desktop
            ofd.SelectedPath = "C:\"
            ofd.ShowNewFolderButton = False
            ' End stops the application at once, so Me.Close at the bottom is never reached on
            ' this path.
            If ofd.ShowDialog(Me) <> DialogResult.OK Then
                MessageBox.Show("バージョンアップは正常に行われませんでした。", "更新エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
            Dim _path As String = ofd.SelectedPath
            ofd.Dispose()
            ofd = Nothing
            ' LoadData handles its own errors; if licence.xml is absent or unreadable, _g_Licence
            ' keeps its current instance and LicenceJudge decides on that.
            LoadData(_path)

            'ライセンス確認
            If _g_Licence.LicenceJudge() = False Then
                'エラー！
                MessageBox.Show("ライセンス情報が確認できませんでした。", "ライセンスエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show("バージョンアップに失敗しました。", "更新エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
            If My.Computer.FileSystem.FileExists(Path.Combine(_path, "IRCom.exe")) = False Then
                'エラー！
                MessageBox.Show("車輌通信システムが見つかりません。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show("バージョンアップに失敗しました。", "更新エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If

            ' The copy comes after MakeVersion and before SaveData, so if CopyFile throws, the
            ' catch skips saving the licence file.
            _g_Licence.MakeVersion(_ver)
            ' The True argument overwrites an existing IRCom.exe in the target folder.
            My.Computer.FileSystem.CopyFile(Path.Combine(Application.StartupPath, "IRCom.exe"), Path.Combine(_path, "IRCom.exe"), True)
            SaveData(_path)
            MessageBox.Show("It succeeded to version up!!", "更新成功", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("バージョンアップに失敗しました。", "更新エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Close()
    End Sub
    '------------------------------------------------------------------------------
    '機能：パラメータデータ読込処理
    '引数：_fp：データファイルのフォルダパス
    '戻値：なし
    '備考：
    '------------------------------------------------------------------------------
    Private Sub LoadData(ByVal _fp As String)

        Try
            Dim _fn As String = Path.Combine(_fp, "licence.xml")

            Dim serializer1 As New XmlSerializer(GetType(clsLicence))
            Dim obj As Object = Nothing
            If My.Computer.FileSystem.FileExists(_fn) = True Then
                ' FileMode.Open needs the file to exist, which the check above ensures.
                Using fs As New FileStream(_fn, FileMode.Open)
                    obj = serializer1.Deserialize(fs)
                End Using
                ' If the deserialized object is not a clsLicence, CType throws and the catch below
                ' reports it.
                _g_Licence = CType(obj, clsLicence)
            End If
        Catch ex As Exception
            MessageBox.Show("更新中にエラーが発生しました。", "更新エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '------------------------------------------------------------------------------
    '機能：パラメータデータ保存処理
    '引数：_fp：データファイルのフォルダパス
    '戻値：なし
    '備考：
    '------------------------------------------------------------------------------
    Private Sub SaveData(ByVal _fp As String)
        Try
            Dim _fn As String = Path.Combine(_fp, "licence.xml")
            Dim serializer1 As New XmlSerializer(GetType(clsLicence))
            Dim obj As Object = _g_Licence
            ' FileMode.Create truncates an existing file, so the old XML is replaced entirely.
            Using fs As New FileStream(_fn, FileMode.Create)
                serializer1.Serialize(fs, obj)
            End Using
        Catch ex As Exception
            MessageBox.Show("更新中にエラーが発生しました。", "更新エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
