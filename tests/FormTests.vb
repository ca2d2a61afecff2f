' The option dialog as btnOption_Click shows it.
Public Class FormTests
    <Fact>
    Public Sub OptionDialogEnablesOnlyWhatTheChoiceUses()
        Using dialog As New IRCom.frmOption
            dialog.rdbLogOn.Checked = True
            dialog.rdbMxComp.Checked = True
            Assert.True(dialog.numFileMax.Enabled)
            Assert.True(dialog.numLogicalNumber.Enabled)

            ' Flipping both choices must turn both controls off again, so Enabled follows the
            ' current choice rather than keeping its earlier value.
            dialog.rdbLogOff.Checked = True
            dialog.rdbWinCPU.Checked = True
            Assert.False(dialog.numFileMax.Enabled)
            Assert.False(dialog.numLogicalNumber.Enabled)

            ' Shown fires once the modal loop runs, so clicking OK there ends ShowDialog with no
            ' user; OK must return DialogResult.OK and leave the dialog hidden.
            AddHandler dialog.Shown, Sub() dialog.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.ShowDialog())
            Assert.False(dialog.Visible)
        End Using
    End Sub
End Class

' frmMain's message list, on a form made as the program makes it, not shown.
Public Class MessageListTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own desktop folder for the
    ''' CSV files.
    ''' </summary>
    Private ReadOnly _desktop As String = UseOwnDesktop()

    <Fact>
    Public Sub NewestFirstAtMost100AndTextCut()
        Using form As New IRCom.frmMain
            For i As Integer = 1 To 105
                form.AddMessage("[SYSTEM]", "message " & i, "")
            Next
            form.AddMessage("[ERROR]", New String("x"c, 200), "")
            ' 106 messages go in and the newest sits at index 0, so index k holds message 106
            ' minus k: index 99 holds message 7, and messages 1 to 6 are dropped.
            Assert.Equal(100, form.lv.Items.Count)
            Assert.Equal("[ERROR]", form.lv.Items(0).SubItems(2).Text)
            ' The 200-character text shows cut to 128 characters.
            Assert.Equal(New String("x"c, 128), form.lv.Items(0).SubItems(3).Text)
            Assert.Equal("message 105", form.lv.Items(1).SubItems(3).Text)
            Assert.Equal("message 7", form.lv.Items(99).SubItems(3).Text)
            Assert.False(Directory.Exists(Path.Combine(_desktop, "Logging")))
        End Using
    End Sub

    <Fact>
    Public Sub LogFileTakesMessagesUntilItsSizeCap()
        Using form As New IRCom.frmMain
            ' The option that btnOption_Click sets: logging on, with a cap of one byte.
            Dim options = CType(GetType(IRCom.frmMain).GetField("_g_Option", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), IRCom.clsOption)
            ' A one-byte cap still lets the first message into the file but not the second; the
            ' file gets the third argument, and the list gets the second.
            options.logFlag = True
            options.logFileMax = 1
            form.AddMessage("[Receve]", "shown", "logged")
            form.AddMessage("[SYSTEM]", "over the cap", "")
            Dim lines As String() = File.ReadAllLines(Path.Combine(_desktop, "Logging", Format(Now, "yyyy年MM月"), Format(Now, "yyyyMMdd") & ".csv"), Text.Encoding.Default)
            Assert.Single(lines)
            Assert.Matches("^\d{4}年\d{2}月\d{2}日\d{2}時\d{2}分\d{2}秒,\[Receve\],logged$", lines(0))
            Assert.Equal("shown", form.lv.Items(1).SubItems(3).Text)
        End Using
    End Sub
End Class
