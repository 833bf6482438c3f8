Public Class frmAbort

    Private Sub frmAbort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ApplName & " - 処理中"
    End Sub

    ''' <summary>
    ''' Esc also lands here because this button is the form's CancelButton.
    ''' </summary>
    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        fStop = True
        Close()
    End Sub

End Class
