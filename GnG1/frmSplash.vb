Public Class frmSplash

    ''' <summary>
    ''' The splash closes itself a few seconds after it opens; the start checks Visible before
    ''' each status line. The timer keeps ticking until the close goes through (a modal message
    ''' box holds it back).
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub

End Class
