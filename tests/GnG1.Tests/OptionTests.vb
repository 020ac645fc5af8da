''' <summary>
''' Checks which options lock which others on the main form. KryptonCheckBox1 disables
''' KryptonCheckBox2, KryptonCheckBox5 and KryptonGroup2. KryptonCheckBox2 disables KryptonCheckBox1
''' and KryptonGroup2, and asks first when a parameters file is chosen. KryptonCheckBox5 disables a
''' set of plot and profile controls, and KryptonCheckBox4 enables KryptonTextBox5. Each lock is
''' checked both ways, on and then off.
''' </summary>
Public Class OptionTests

    <Fact>
    Public Sub ReadSetupAndCreateParameters_LockEachOtherAndTheOptions()
        Dim strParms As String = Path.Combine(UI.NewFolder(), "parms.xml")
        File.WriteAllText(strParms, "<p />")
        UI.Run(Sub()
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User("No", "Yes")
                       form.KryptonCheckBox1.Checked = True
                       ' Or over Booleans is True if any is enabled, so all three must be disabled
                       ' for this to pass.
                       Assert.False(form.KryptonCheckBox2.Enabled Or form.KryptonCheckBox5.Enabled Or form.KryptonGroup2.Enabled)
                       form.KryptonCheckBox1.Checked = False
                       Assert.True(form.KryptonCheckBox2.Enabled And form.KryptonCheckBox5.Enabled And form.KryptonGroup2.Enabled)
                       ' With a parameters file chosen, creating parameters asks before overwriting it.
                       UI.Drop(form.KryptonTextBox2, strParms)
                       ' The answer is "No", so the form must undo the check rather than overwrite
                       ' the chosen file.
                       form.KryptonCheckBox2.Checked = True
                       Assert.False(form.KryptonCheckBox2.Checked)
                       ' This time the answer is "Yes", so the check stays and the locks take
                       ' effect.
                       form.KryptonCheckBox2.Checked = True
                       Assert.False(form.KryptonCheckBox1.Checked Or form.KryptonCheckBox1.Enabled Or form.KryptonGroup2.Enabled)
                       ' One question per attempt; no other message may appear.
                       Assert.Equal(2, user.Messages.Count)
                       form.KryptonCheckBox2.Checked = False
                       Assert.True(form.KryptonCheckBox1.Enabled And form.KryptonGroup2.Enabled)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub PlotsAndExcludeProfiles_LockTheirOptions()
        UI.Run(Sub()
                   Using form As GnG1.MainForm = UI.OpenMainForm()
                       With form
                           .KryptonCheckBox1.Checked = True
                           .KryptonCheckBox1.Checked = False
                           .KryptonCheckBox5.Checked = True
                           Dim locked As Control() = { .KryptonGroup3, .KryptonTextBox6, .KryptonCheckBox15, .KryptonCheckBox6, .KryptonCheckBox14, .KryptonCheckBox8,
                                                       .KryptonTextBox8, .KryptonTextBox9, .KryptonTextBox10, .KryptonCheckBox1, .KryptonCheckBox2}
                           ' Passing c.Name as the message names the control that failed.
                           Assert.All(locked, Sub(c) Assert.False(c.Enabled, c.Name))
                           .KryptonCheckBox5.Checked = False
                           Assert.All(locked, Sub(c) Assert.True(c.Enabled, c.Name))
                           ' KryptonTextBox5 starts disabled and follows KryptonCheckBox4 both
                           ' ways.
                           Assert.False(.KryptonTextBox5.Enabled)
                           .KryptonCheckBox4.Checked = True
                           Assert.True(.KryptonTextBox5.Enabled)
                           .KryptonCheckBox4.Checked = False
                           Assert.False(.KryptonTextBox5.Enabled)
                       End With
                   End Using
               End Sub)
    End Sub

End Class
