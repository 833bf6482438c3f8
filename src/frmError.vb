Public Class frmError

    Private Sub frmError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ApplName & " - 読込エラー"
    End Sub

    ''' <summary>
    ''' The rest of this run's refused lines are only counted; btnGo_Click clears the flag again.
    ''' </summary>
    Private Sub btnSkip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkip.Click
        fErrorSkip = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
