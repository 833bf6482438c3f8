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

    ''' <summary>
    ''' The runs pump events with Application.DoEvents, which under Mono passes no dialog key to the
    ''' CancelButton, so the button takes Esc itself.
    ''' </summary>
    Private Sub btnAbort_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnAbort.KeyDown
        If e.KeyCode = Keys.Escape Then
            btnAbort.PerformClick()
        End If
    End Sub

End Class
