''' <summary>
''' Checks project files. Saving every option to a .GnG1 file and opening it in a fresh main form
''' must give back the same values and a title built from the file name. Opening a file whose data
''' files are gone, or whose text cannot be read, must flag the paths and report the errors. Saving
''' over an existing file must ask first, and the answers choose between keep, overwrite and a new
''' name. Settings joins the values of all project controls into one string, so a single
''' Assert.Equal compares them all.
''' </summary>
Public Class ProjectTests

    ''' <summary>Every element a project file holds, as its control shows it.</summary>
    Private Shared Function Settings(ByVal form As GnG1.MainForm) As String
        With form
            ' String.Join's object overload calls ToString on each value, e.g. True or 750. A
            ' control added to the project format has to be added here for the round trip to cover
            ' it.
            Return String.Join("|", .KryptonTextBox1.Text, .KryptonTextBox2.Text, .KryptonCheckBox1.Checked, .KryptonCheckBox2.Checked, .KryptonCheckBox3.Checked,
                               .KryptonRadioButton1.Checked, .KryptonRadioButton2.Checked, .KryptonRadioButton3.Checked, .KryptonRadioButton4.Checked, .KryptonRadioButton5.Checked,
                               .KryptonRadioButton6.Checked, .KryptonRadioButton7.Checked, .KryptonRadioButton8.Checked, .KryptonRadioButton9.Checked, .KryptonRadioButton10.Checked,
                               .KryptonNumericUpDown2.Value, .KryptonTextBox3.Text, .KryptonTextBox4.Text, .KryptonTextBox5.Text, .KryptonTextBox6.Text, .KryptonCheckBox15.Checked,
                               .KryptonCheckBox8.Checked, .KryptonCheckBox14.Checked, .KryptonCheckBox6.Checked, .KryptonComboBox1.Text, .KryptonNumericUpDown1.Value,
                               .KryptonCheckBox5.Checked, .KryptonComboBox2.Text, .KryptonTextBox8.Text, .KryptonTextBox9.Text, .KryptonTextBox10.Text, .KryptonCheckBox4.Checked)
        End With
    End Function

    <Fact>
    Public Sub SaveThenOpen_ReadsBackEveryElement()
        Dim strFolder As String = UI.NewFolder()
        Dim strProject As String = Path.Combine(strFolder, "trial.GnG1")
        File.WriteAllText(Path.Combine(strFolder, "data.csv"), "a")
        File.WriteAllText(Path.Combine(strFolder, "parms.xml"), "<p />")
        Dim strSaved As String = Nothing
        UI.Run(Sub()
                   ' The one answer is the file name the save dialog returns.
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User(strProject)
                       With form
                           .KryptonTextBox1.Text = Path.Combine(strFolder, "data.csv")
                           .KryptonTextBox2.Text = Path.Combine(strFolder, "parms.xml")
                           .KryptonCheckBox3.Checked = True
                           .KryptonRadioButton2.Checked = True
                           .KryptonRadioButton4.Checked = True
                           .KryptonRadioButton10.Checked = True
                           .KryptonNumericUpDown2.Value = 750
                           .KryptonTextBox3.Text = "2"
                           .KryptonTextBox4.Text = "9"
                           ' KryptonCheckBox4 is checked before KryptonTextBox5 is filled, the box
                           ' it enables.
                           .KryptonCheckBox4.Checked = True
                           .KryptonTextBox5.Text = "3 4"
                           .KryptonTextBox6.Text = "5"
                           .KryptonCheckBox15.Checked = True
                           .KryptonCheckBox8.Checked = True
                           .KryptonCheckBox14.Checked = True
                           .KryptonCheckBox6.Checked = True
                           .KryptonNumericUpDown1.Value = 7
                           .KryptonTextBox8.Text = "0.1"
                           .KryptonTextBox9.Text = "0.2"
                           .KryptonTextBox10.Text = "0.3"
                           .KryptonCheckBox1.Checked = True
                       End With
                       ' KryptonButton5 saves; the values are captured after the save so they
                       ' match what was written.
                       form.KryptonButton5.PerformClick()
                       strSaved = Settings(form)
                   End Using
                   ' A new form and a new answer: the same path, this time returned by the open
                   ' dialog behind KryptonButton2.
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User(strProject)
                       form.KryptonButton2.PerformClick()
                       Assert.Equal(strSaved, Settings(form))
                       ' The title takes the project's file name without its extension.
                       Assert.Equal("GnG1 1.0 - trial", form.Text)
                   End Using
               End Sub)
        ' Read after both forms are gone: the file holds at least this element, written as tag
        ' plus True.
        Assert.Contains("<Exclude_Profiles_CheckBox>True</Exclude_Profiles_CheckBox>", File.ReadAllText(strProject))
    End Sub

    <Fact>
    Public Sub Open_FlagsMissingFilesAndStopsAtUnreadableText()
        Dim strFolder As String = UI.NewFolder()
        Dim strProject As String = Path.Combine(strFolder, "broken.GnG1")
        ' Both data paths are missing, Read_setup holds text that is not a Boolean, and GnG1_n
        ' comes after it.
        File.WriteAllText(strProject, "<?xml version=""1.0""?><Info><Dataset_filename>/nowhere/data.csv</Dataset_filename><Parm_filename>/nowhere/parms.xml</Parm_filename>" &
                          "<Initial_profile>3</Initial_profile><Read_setup>maybe</Read_setup><GnG1_n>8</GnG1_n></Info>")
        UI.Run(Sub()
                   ' "OK" answers the error report; "Yes" answers the overwrite question when
                   ' saving back to the existing file.
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User("OK", "Yes")
                       ' Dropping the project file onto the form opens it.
                       UI.Drop(form, strProject)
                       Assert.Equal("/nowhere/data.csv (NOT FOUND)", form.KryptonTextBox1.Text)
                       Assert.Equal(Drawing.Color.Red, form.KryptonTextBox1.ForeColor)
                       Assert.Equal("/nowhere/parms.xml (NOT FOUND)", form.KryptonTextBox2.Text)
                       Assert.Equal(Drawing.Color.Red, form.KryptonTextBox2.ForeColor)
                       ' Initial_profile comes before the bad element, so its value is still
                       ' loaded.
                       Assert.Equal("3", form.KryptonTextBox3.Text)
                       Assert.StartsWith("The following error(s) occurred:", user.Messages.Single())
                       ' GnG1_n follows the bad Read_setup, so its 8 is never read and the box
                       ' stays empty.
                       Assert.Equal("", form.KryptonTextBox6.Text)
                       form.KryptonButton5.PerformClick()
                       ' Saving writes the paths without the " (NOT FOUND)" mark the boxes show.
                       Assert.Contains("<Dataset_filename>/nowhere/data.csv</Dataset_filename>", File.ReadAllText(strProject))
                       Assert.Contains("<Parm_filename>/nowhere/parms.xml</Parm_filename>", File.ReadAllText(strProject))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Save_AsksBeforeOverwriting()
        Dim strFolder As String = UI.NewFolder()
        Dim strProject As String = Path.Combine(strFolder, "trial.GnG1")
        Dim strOther As String = Path.Combine(strFolder, "other.GnG1")
        UI.Run(Sub()
                   ' The answers in order: the name for the first save, then Cancel, Yes and No to
                   ' three overwrite questions, and the other name after the No.
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User(strProject, "Cancel", "Yes", "No", strOther)
                       form.KryptonTextBox6.Text = "1"
                       ' No file exists yet, so this save only asks for a name and writes n=1.
                       form.KryptonButton5.PerformClick()
                       form.KryptonTextBox6.Text = "2"
                       ' The file now exists; the "Cancel" answer leaves it unchanged, as the next
                       ' assertion checks.
                       form.KryptonButton5.PerformClick()
                       Assert.Contains("<GnG1_n>1</GnG1_n>", File.ReadAllText(strProject))
                       ' "Yes" overwrites, so n=2 replaces n=1.
                       form.KryptonButton5.PerformClick()
                       Assert.Contains("<GnG1_n>2</GnG1_n>", File.ReadAllText(strProject))
                       form.KryptonTextBox6.Text = "3"
                       ' "No" keeps trial.GnG1 at n=2 and sends n=3 to the name answered next,
                       ' other.GnG1.
                       form.KryptonButton5.PerformClick()
                       Assert.Contains("<GnG1_n>2</GnG1_n>", File.ReadAllText(strProject))
                       Assert.Contains("<GnG1_n>3</GnG1_n>", File.ReadAllText(strOther))
                       ' Every answer was used, so no question was skipped and none was added.
                       Assert.Equal(0, user.AnswersLeft)
                   End Using
               End Sub)
    End Sub

End Class
