Public Class Preferences

    Private Sub Preferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbDirectory.Text = mainForm.autoDirectory
        tbSettle.Text = mainForm.settleTime.ToString
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim fb As New FolderBrowserDialog
        If fb.ShowDialog = Windows.Forms.DialogResult.OK Then
            tbDirectory.Text = fb.SelectedPath
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' The folder must exist before OK may close the dialog; an empty box fails this check too.
        If Not System.IO.Directory.Exists(tbDirectory.Text) Then
            MsgBox("Directory " & tbDirectory.Text & " does not exist.")
            Exit Sub
        End If
        If Not IsNumeric(tbSettle.Text) Then
            MsgBox(tbSettle.Text & " is not numeric.")
            Exit Sub
        End If
        ' btnOk carries no DialogResult: the dialog closes with OK only here, once both checks pass,
        ' and stays open after either message for the user to correct the value.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
