''' <summary>
''' Sets DialogResult to OK or Cancel, which closes the modal dialog; frmMain_Load stores
''' txtActivationKey only when OK comes back.
''' </summary>
Public Class frmActivation
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
