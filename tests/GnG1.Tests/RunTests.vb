''' <summary>
''' Runs models through the main form's KryptonButton4. It checks what reaches R, as the options
''' line in warnings.txt, and where the results go: a folder named after the dataset plus
''' "_results", numbered 1, 2, … when that name is taken. It also checks the quit-code message, the
''' checks made before a run starts, stopping and erroring while R runs, running in an R window, and
''' the R engine and script lists. NewDataset gives each test a fresh folder with a small CSV and a
''' parameters file beside it.
''' </summary>
Public Class RunTests

    Private Shared Function NewDataset() As String
        Dim strData As String = Path.Combine(UI.NewFolder(), "data.csv")
        ' Columns a and b with three rows: 1,2 then 3,5 then 4,9.
        File.WriteAllText(strData, "a,b" & vbLf & "1,2" & vbLf & "3,5" & vbLf & "4,9" & vbLf)
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(strData), "parms.xml"), "<Parameters />")
        Return strData
    End Function

    <Fact>
    Public Sub Run_StartsRWithTheOptionsAndReportsTheQuitCode()
        Dim strData As String = NewDataset()
        UI.Run(Sub()
                   ' "OK" answers the quit-code message and "No" the exit question at the end.
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User("OK", "No")
                       UI.Drop(form.KryptonTextBox1, strData)
                       UI.Drop(form.KryptonTextBox2, Path.Combine(Path.GetDirectoryName(strData), "parms.xml"))
                       form.KryptonCheckBox14.Checked = True
                       form.KryptonButton4.PerformClick()
                       Assert.Matches("Quit code: Quit sucessfully$", user.Messages.Last())
                       Dim strReport As String = File.ReadAllText(strData & "_results/warnings.txt")
                       ' The default options line: fmt=0, nls=0, gphtype=0 and gphsize=600, with
                       ' the parms path joined by "/".
                       Assert.Contains("Options: file=" & strData & " parms=" & Path.GetDirectoryName(strData) & "/parms.xml fmt=0 nls=0 gphtype=0 gphsize=600 saveres= res=0 gn=0", strReport)
                       Assert.Contains("stand-in model script", strReport)
                       Assert.True(File.Exists(strData & "_results/data_out.txt"))
                       ' The report is left open in an editor, whose TextBox2 shows the path
                       ' joined with a backslash.
                       Assert.Contains(Application.OpenForms.OfType(Of GnG1.frmEditor), Function(f) f.TextBox2.Text = strData & "_results\warnings.txt")
                       ' With the answer "No" the form stays open; the last message must be the
                       ' exit question.
                       form.KryptonButton1.PerformClick()
                       Assert.Equal("Do you want to exit GnG1?", user.Messages.Last())
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Run_SendsEachOptionOrOnlyReadSetupAndNumbersTheResultsFolder()
        Dim strData As String = NewDataset()
        Dim strBase As String = "Options: file=" & strData & " parms=" & Path.GetDirectoryName(strData) & "/parms.xml"
        ' The unnumbered folder exists already, so the first run here must use "_results1" and the
        ' next "_results2".
        Directory.CreateDirectory(strData & "_results")
        UI.Run(Sub()
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User()
                       With form
                           UI.Drop(.KryptonTextBox1, strData)
                           UI.Drop(.KryptonTextBox2, Path.Combine(Path.GetDirectoryName(strData), "parms.xml"))
                           .KryptonCheckBox5.Checked = True
                           .KryptonRadioButton5.Checked = True
                           .KryptonRadioButton3.Checked = True
                           .KryptonRadioButton10.Checked = True
                           .KryptonNumericUpDown2.Value = 700
                           .KryptonCheckBox8.Checked = True
                           .KryptonCheckBox14.Checked = True
                           .KryptonCheckBox15.Checked = True
                           .KryptonCheckBox6.Checked = True
                           .KryptonTextBox3.Text = "2"
                           .KryptonTextBox4.Text = "5"
                           .KryptonTextBox8.Text = "0.1"
                           .KryptonTextBox9.Text = "0.2"
                           .KryptonTextBox10.Text = "0.3"
                           .KryptonCheckBox4.Checked = True
                           .KryptonTextBox5.Text = "1 3"
                           .KryptonTextBox6.Text = "4"
                           .KryptonButton4.PerformClick()
                           ' A flag that is on is sent as "name=" with no value, e.g. plots=,
                           ' saveres=, autoaxes=. Spaces in KryptonTextBox5 become commas (1 3 →
                           ' x=1,3), and the line ends with a space before the LF.
                           Assert.Contains(strBase & " plots= fmt=1 nls=2 gphtype=3 gphsize=700 scaleSSE= saveres= res=1 autoaxes= p1=2 p2=5 sn1=0.1 sn2=0.2 sn3=0.3 x=1,3 gn=4 " & vbLf,
                                           File.ReadAllText(strData & "_results1/warnings.txt"))
                           ' Plots are on through KryptonCheckBox5, so the run leaves plot.tiff in
                           ' its folder.
                           Assert.True(File.Exists(strData & "_results1/plot.tiff"))
                           .KryptonCheckBox5.Checked = False
                           .KryptonCheckBox1.Checked = True
                           .KryptonButton4.PerformClick()
                           ' With KryptonCheckBox1 on, only readparsetup= follows the file and
                           ' parms pair, although the other options are still set.
                           Assert.Contains(strBase & " readparsetup= " & vbLf, File.ReadAllText(strData & "_results2/warnings.txt"))
                       End With
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Run_NamesTheQuitCodesOfCreatedParametersAndMissingData()
        Dim strData As String = NewDataset()
        Dim strParms As String = Path.Combine(Path.GetDirectoryName(strData), "parms.xml")
        UI.Run(Sub()
                   ' "Yes" answers the overwrite question that checking KryptonCheckBox2 raises
                   ' when a parameters file is chosen.
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User("Yes")
                       UI.Drop(form.KryptonTextBox1, strData)
                       UI.Drop(form.KryptonTextBox2, strParms)
                       form.KryptonCheckBox2.Checked = True
                       form.KryptonButton4.PerformClick()
                       Assert.Matches("Quit code: XML file was created$", user.Messages.Last())
                       ' The created file gets a Parameter for column b with start 1.
                       Assert.Contains("<Parameter name=""b"" start=""1"" />", File.ReadAllText(strParms))
                       form.KryptonCheckBox2.Checked = False
                       ' The checks before a run only look at whether a name is chosen, so a path
                       ' that does not exist still starts R, which answers with its quit code.
                       form.KryptonTextBox1.Text = strData & ".missing"
                       form.KryptonButton4.PerformClick()
                       Assert.Matches("Quit code: Data file not found$", user.Messages.Last())
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Run_ReadsALongOutputWhileRRuns()
        Dim strData As String = NewDataset()
        ' Each row is the numbers 1 to 2000 joined by commas, written three times, so R has a long
        ' output to send while it runs.
        Dim strRow As String = String.Join(",", Enumerable.Range(1, 2000))
        File.WriteAllText(strData, strRow & vbLf & strRow & vbLf & strRow & vbLf)
        UI.Run(Sub()
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User()
                       UI.Drop(form.KryptonTextBox1, strData)
                       UI.Drop(form.KryptonTextBox2, Path.Combine(Path.GetDirectoryName(strData), "parms.xml"))
                       Dim stopAt As Date = Now.AddSeconds(90)
                       ' After 90 seconds KryptonButton3 is pressed to stop the run, so a hung run
                       ' fails the test rather than blocking it; success means the run ended
                       ' before that.
                       UI.When(Function() Now > stopAt, AddressOf form.KryptonButton3.PerformClick)
                       form.KryptonButton4.PerformClick()
                       Assert.Matches("Quit code: Quit sucessfully$", user.Messages.Last())
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Run_GivesTheFormBackAfterAnError()
        Dim strData As String = NewDataset()
        UI.Run(Sub()
                   ' Here Mono refuses to open the dataset in its associated program while R runs.
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User()
                       UI.Drop(form.KryptonTextBox1, strData)
                       UI.Drop(form.KryptonTextBox2, Path.Combine(Path.GetDirectoryName(strData), "parms.xml"))
                       form.KryptonNumericUpDown1.Value = 1
                       UI.When(Function() form.TextBox7.Text.Contains("Dataset read"), AddressOf form.KryptonButton11.PerformClick)
                       form.KryptonButton4.PerformClick()
                       ' The error must come back as a message, after which the run button is
                       ' enabled again and the cursor is back to default.
                       Assert.StartsWith("The following error(s) occurred:", user.Messages.Last())
                       Assert.True(form.KryptonButton4.Enabled)
                       Assert.Equal(Cursors.Default, form.Cursor)
                       ' KryptonButton3 then stops the R process that is still running.
                       form.KryptonButton3.PerformClick()
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DistinctFilename_NumbersFromTheOriginalName()
        Dim strFolder As String = UI.NewFolder()
        File.WriteAllText(Path.Combine(strFolder, "warnings.txt"), "")
        File.WriteAllText(Path.Combine(strFolder, "warnings1.txt"), "")
        UI.Run(Sub()
                   Using form As GnG1.MainForm = UI.OpenMainForm()
                       ' warnings.txt and warnings1.txt both exist, so the next number, 2, is put
                       ' after the original name: warnings2.txt, not warnings11.txt.
                       Assert.Equal(strFolder & "\warnings2.txt", form.getDistinctFilename(strFolder & "\warnings.txt"))
                       ' A name that is not taken comes back unchanged.
                       Assert.Equal(strFolder & "\report.txt", form.getDistinctFilename(strFolder & "\report.txt"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Run_ChecksEngineDatasetParametersAndScriptFirst()
        Dim strData As String = NewDataset()
        UI.Run(Sub()
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User()
                       ' Each press below lacks one thing, in the order the run checks them:
                       ' engine, dataset, parameters, then script.
                       Dim strEngine As String = form.KryptonComboBox1.Text
                       form.KryptonComboBox1.Text = ""
                       form.KryptonButton4.PerformClick()
                       form.KryptonComboBox1.Text = strEngine
                       form.KryptonButton4.PerformClick()
                       UI.Drop(form.KryptonTextBox1, strData)
                       form.KryptonButton4.PerformClick()
                       UI.Drop(form.KryptonTextBox2, Path.Combine(Path.GetDirectoryName(strData), "parms.xml"))
                       form.KryptonComboBox2.Text = "/nowhere/gng1.ZZZ"
                       form.KryptonButton4.PerformClick()
                       Assert.Equal({"Please select an R engine", "Please select the dataset file name", "Please select the parameters file name",
                                     "The R script file was not found. Execution aborted!"}, user.Messages)
                       ' None of the refused runs may create a results folder.
                       Assert.False(Directory.Exists(strData & "_results"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Stop_EndsTheRunningModelWhoseLogIsShown()
        Dim strData As String = NewDataset()
        Dim strLog As String = Nothing
        UI.Run(Sub()
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User()
                       UI.Drop(form.KryptonTextBox1, strData)
                       UI.Drop(form.KryptonTextBox2, Path.Combine(Path.GetDirectoryName(strData), "parms.xml"))
                       form.KryptonNumericUpDown1.Value = 1
                       UI.When(Function() form.TextBox7.Text.Contains("Dataset read"), Sub()
                                                                                             ' The log text counts only while KryptonGroup6 shows
                                                                                             ' it, so an empty strLog means the log was hidden
                                                                                             ' during the run.
                                                                                             strLog = If(form.KryptonGroup6.Visible, form.TextBox7.Text, "")
                                                                                             form.KryptonButton3.PerformClick()
                                                                                         End Sub)
                       form.KryptonButton4.PerformClick()
                       Assert.Contains("GnG1 stand-in script started", strLog)
                       Assert.DoesNotMatch("Quit sucessfully", user.Messages.Last())
                       ' The log lacks the finish line, so the script was ended before its last
                       ' step.
                       Assert.DoesNotContain("GnG1 stand-in script finished", File.ReadAllText(strData & "_results/log.txt"))
                       Assert.False(form.KryptonGroup6.Visible)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Run_InAnRWindowWaitsForR()
        Dim strData As String = NewDataset()
        UI.Run(Sub()
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User()
                       UI.Drop(form.KryptonTextBox1, strData)
                       UI.Drop(form.KryptonTextBox2, Path.Combine(Path.GetDirectoryName(strData), "parms.xml"))
                       ' KryptonCheckBox3 runs the model in an R window; the finish line in
                       ' log.txt shows GnG1 waited for R to end.
                       form.KryptonCheckBox3.Checked = True
                       form.KryptonButton4.PerformClick()
                       Assert.Matches("Quit code: Quit sucessfully$", user.Messages.Last())
                       Assert.Contains("GnG1 stand-in script finished", File.ReadAllText(strData & "_results/log.txt"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub REngines_AreSearchedAgainAndOpenTheirGui_ScriptsAreDropped()
        Dim strScript As String = Path.Combine(UI.NewFolder(), "other.ZZZ")
        File.WriteAllText(strScript, "")
        UI.Run(Sub()
                   Using form As GnG1.MainForm = UI.OpenMainForm()
                       form.KryptonButton14.PerformClick()
                       ' Searching again with KryptonButton14 must leave exactly one engine
                       ' listed, not a repeated entry.
                       Assert.Equal(1, form.KryptonComboBox1.Items.Count)
                       form.KryptonButton13.PerformClick()
                       ' KryptonButton13 must open an xterm titled R; the [x] bracket keeps pkill
                       ' from matching its own shell, and a successful kill both proves the window
                       ' and ends it.
                       Assert.True(UI.WaitFor(Function() UI.Shell("pkill -f '[x]term -title R'") = 0, 10), "no R window")
                       UI.Drop(form.KryptonComboBox2, strScript)
                       Assert.Equal(strScript, form.KryptonComboBox2.Text)
                       ' A dropped script becomes the combo's text and is also added to its items.
                       Assert.Contains(strScript, form.KryptonComboBox2.Items.Cast(Of String))
                   End Using
               End Sub)
    End Sub

End Class
