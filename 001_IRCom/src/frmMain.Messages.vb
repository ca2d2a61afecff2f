' AddMessage shows a timestamped message at the top of the ListView `lv`, keeping at most 100
' rows. When `_g_Option.logFlag` is on, it also appends a CSV line to a daily file under
' Desktop\Logging\<yyyy年MM月>\<yyyyMMdd>.csv, unless that file is already over the size cap. It
' then deletes the month folder from two months back. Every exception, including one from the log
' write, is caught and discarded, so callers never see a failure.
Imports System.Threading
Imports MITSUBISHI.Component.DotUtlType
Imports System.Net.NetworkInformation

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " 画面 "

#End Region

#Region " 変数 "

    ' シリアル

    ' PLCクラス

    ' ロギングクラス

    ' オプション

    ' ファイルサイズ上限
    Private Const _c_OverFile As Integer = 10485760
#End Region

#Region " メソッド "

    ''' <summary>
    ''' リストに追加
    ''' </summary>
    ''' <param name="k"></param>
    ''' <param name="s"></param>
    Public Sub AddMessage(ByVal k As String, ByVal s As String, ByVal ws As String)
        Try

            Dim item As System.Windows.Forms.ListViewItem
            Dim datetime As System.Windows.Forms.ListViewItem.ListViewSubItem
            Dim sort As System.Windows.Forms.ListViewItem.ListViewSubItem
            Dim message As System.Windows.Forms.ListViewItem.ListViewSubItem

            ' 100を超えている場合、99個目を消す
            If lv.Items.Count > 99 Then
                ' New rows go in at index 0, so the last row is the oldest. Dropping it when there
                ' are already 100 rows keeps the list at 100 after the insert.
                lv.Items.RemoveAt(lv.Items.Count - 1)
            End If

            item = New System.Windows.Forms.ListViewItem(Format(Now, "yy/MM/dd"))
            datetime = New System.Windows.Forms.ListViewItem.ListViewSubItem(item, Format(Now, "HH:mm:ss"))
            sort = New System.Windows.Forms.ListViewItem.ListViewSubItem(item, k)
            ' The 128-character cut also changes what gets logged: when `ws` is empty, this
            ' shortened `s` is the text written to the file.
            If s.Length > 128 Then
                s = s.Substring(0, 128)
            End If
            message = New System.Windows.Forms.ListViewItem.ListViewSubItem(item, s)
            item.SubItems.Add(datetime)
            item.SubItems.Add(sort)
            item.SubItems.Add(message)
            ' Inserting at index 0 keeps the newest message at the top.
            If lv.Items.Count = 0 Then
                lv.Items.Add(item)
            Else
                lv.Items.Insert(0, item)
            End If
            message = Nothing
            sort = Nothing
            datetime = Nothing
            item = Nothing

            ' ロギングがONの時、ログに情報追加
            If _g_Option.logFlag Then
                Dim fileName As String
                fileName = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), "Logging")
                fileName = System.IO.Path.Combine(fileName, Format(Now, "yyyy年MM月"))

                ' 年月のディレクトリがない場合、作成する
                If Not My.Computer.FileSystem.DirectoryExists(fileName) Then
                    My.Computer.FileSystem.CreateDirectory(fileName)
                End If
                ' ファイル名作成
                fileName = System.IO.Path.Combine(fileName, Format(Now, "yyyyMMdd") & ".csv")

                Dim writeLog As Boolean = True

                ' ファイルが存在する場合、上限サイズを超えたかチェック
                If My.Computer.FileSystem.FileExists(fileName) Then
                    Dim f As System.IO.FileInfo = New System.IO.FileInfo(fileName)
                    ' ロギングサイズが未設定の場合、上限値をセットし直す
                    If _g_Option.logFileMax = 0 Then
                        _g_Option.logFileMax = _c_OverFile
                    End If
                    ' The size is checked before writing, and only when the file exists, so one
                    ' more line can push a file past the limit. After that, logging stops for the
                    ' rest of that day.
                    If f.Length > _g_Option.logFileMax Then
                        writeLog = False
                    End If
                    f = Nothing
                End If

                If writeLog = True Then

                    Dim fileNumber As Integer
                    ' ファイルを開く
                    fileNumber = FreeFile()
                    Try
                        ' ファイルを開く
                        FileOpen(fileNumber, fileName, OpenMode.Append, OpenAccess.Default, OpenShare.Default)

                        ' 書き込む
                        Print(fileNumber, Format(Now, "yyyy年MM月dd日HH時mm分ss秒") & ",")

                        ' Each line has three fields: the full timestamp, the category `k`, and
                        ' the text.
                        Print(fileNumber, k & ",")

                        ' A non-empty `ws` takes the place of `s` in the log only; the list still
                        ' shows `s`.
                        If Not ws = "" Then
                            Print(fileNumber, ws & vbCrLf)
                        Else
                            Print(fileNumber, s & vbCrLf)
                        End If

                    Catch ex As Exception
                    Finally
                        ' ファイルを閉じる
                        FileClose(fileNumber)
                    End Try
                End If
            End If

            ' ログディレクトリのひと月前までのデータを削除する
            Dim delDir As String
            delDir = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), "Logging")
            ' Only the folder exactly two months back is checked. Older folders are left alone,
            ' and this cleanup runs even when logging is off.
            delDir = System.IO.Path.Combine(delDir, (Now.AddMonths(-2)).ToString("yyyy年MM月"))
            If My.Computer.FileSystem.DirectoryExists(delDir) Then
                My.Computer.FileSystem.DeleteDirectory(delDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
