''' <summary>
''' Form whose Clear button removes every entry from the lbStatus list.
''' </summary>
Public Class StatusLog

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        lbStatus.Items.Clear()
    End Sub
End Class
