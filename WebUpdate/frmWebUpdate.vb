Public Class frmWebUpdate

    ''' <summary>
    ''' The download loop in clsWebUpdate reads this text and stops with "User cancelled download."
    ''' </summary>
    Private Sub KryptonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton1.Click
        Me.KryptonButton1.Text = "Canceling..."
    End Sub

End Class
