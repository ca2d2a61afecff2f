''' <summary>
''' Options dialog: OK and Cancel set DialogResult to report the user's choice, and each pair of
''' radio buttons enables or disables the numeric input that applies to only one option.
''' </summary>
Public Class frmOption
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns this value
        ' to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub rdbLogOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbLogOff.CheckedChanged
        ' CheckedChanged fires on both buttons when the selection moves, so only the newly checked
        ' one acts.
        If rdbLogOff.Checked Then
            'OFF 상태이면 입력박스 비활성화
            numFileMax.Enabled = False
        End If
    End Sub

    Private Sub rdbLogOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbLogOn.CheckedChanged
        If rdbLogOn.Checked Then
            'ON 상태이면 입력박스 활성화
            numFileMax.Enabled = True
        End If
    End Sub


    Private Sub rdbWinCPU_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbWinCPU.CheckedChanged
        If rdbWinCPU.Checked Then
            ' The logical number input applies only when rdbMxComp is selected.
            numLogicalNumber.Enabled = False
        End If
    End Sub

    Private Sub rdbMxComp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbMxComp.CheckedChanged
        If rdbMxComp.Checked Then
            numLogicalNumber.Enabled = True
        End If
    End Sub
End Class
