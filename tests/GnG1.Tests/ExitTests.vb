''' <summary>
''' Checks that leaving GnG1 asks first. The exit button closes the form only after a Yes. Closing
''' while a run is going asks whether to stop the R process; after a No the form stays open and the
''' run still ends with its quit code.
''' </summary>
Public Class ExitTests

    <Fact>
    Public Sub Exit_AsksFirst()
        UI.Run(Sub()
                   Dim form As GnG1.MainForm = UI.OpenMainForm()
                   Using user As New User("No", "Yes")
                       ' The first answer is "No", so the form must survive; the second click gets
                       ' "Yes" and disposes it.
                       form.KryptonButton1.PerformClick()
                       Assert.False(form.IsDisposed)
                       form.KryptonButton1.PerformClick()
                       Assert.True(form.IsDisposed)
                       Assert.Equal({"Do you want to exit GnG1?", "Do you want to exit GnG1?"}, user.Messages)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Closing_AsksWhileRRuns()
        Dim strData As String = Path.Combine(UI.NewFolder(), "data.csv")
        File.WriteAllText(strData, "a" & vbLf & "1" & vbLf)
        UI.Run(Sub()
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User("No")
                       UI.Drop(form.KryptonTextBox1, strData)
                       UI.Drop(form.KryptonTextBox2, strData)
                       form.KryptonNumericUpDown1.Value = 1
                       ' Close is asked for only once the log shows "Dataset read", so R is
                       ' running at that moment.
                       UI.When(Function() form.TextBox7.Text.Contains("Dataset read"), AddressOf form.Close)
                       form.KryptonButton4.PerformClick()
                       ' \d+ stands for the process number the question names.
                       Assert.Matches("^The process \d+ is active and running. Do you want to stop it and exit GnG1\?$", user.Messages(0))
                       Assert.False(form.IsDisposed)
                       ' A quit-code message after the No shows the run carried on to its normal
                       ' end.
                       Assert.Matches("Quit code: Quit sucessfully$", user.Messages(1))
                   End Using
               End Sub)
    End Sub

End Class
