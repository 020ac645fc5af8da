''' <summary>
''' Three tests drive the program's start, two inside the window and one as a separate process. The
''' first two run on an STA thread through UI.Run, with a User that answers each message box and
''' file dialog from its queue and records every message text. The first serves an update list from
''' the local Python server; the second points XDG_DATA_HOME at an empty folder so that no R engine
''' is found. The third launches GnG1.exe under mono with a project path and polls the desktop for
''' its window with xdotool.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_FillsTheListsAndReportsTheNewerVersion()
        UI.StartServer()
        File.WriteAllText(Path.Combine(UI.ServerRoot, "update.txt"), "gng1,9.0.0.0;")
        UI.Run(Sub()
                   Using user As New User("OK")
                       Using form As New GnG1.MainForm
                           form.Show()
                           ' Messages collects every box shown during the start, so the test looks
                           ' for the text anywhere in it instead of at a fixed index.
                           Assert.Contains("A newer version is available for download in About/Update", user.Messages)
                           Assert.EndsWith("RScript.exe", form.KryptonComboBox1.Text)
                           Assert.EndsWith("gng1.ZZZ", form.KryptonComboBox2.Text)
                       End Using
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Start_AsksForRScriptWhenNoEngineIsFound()
        Dim strAppData As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        Dim strEngine As String = Path.Combine(strAppData, "Programs/R/R-stub/bin/x64/RScript.exe")
        ' The saved value is put back in Finally, so later tests search the real data folder
        ' again; strEngine is built from that saved value and is given to the user as the answer
        ' to the file dialog.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", UI.NewFolder())
        Try
            UI.Run(Sub()
                       Using user As New User("OK", strEngine)
                           Using form As New GnG1.MainForm
                               form.Show()
                               ' The "OK" answer closes this first box, and strEngine then goes to
                               ' the file dialog that follows it.
                               Assert.Equal("No R engine was found. Please select the location of RScript.EXE.", user.Messages(0))
                               Assert.Equal(strEngine, form.KryptonComboBox1.Text)
                           End Using
                       End Using
                   End Sub)
        Finally
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", strAppData)
        End Try
    End Sub

    <Fact>
    Public Sub Start_OpensTheProjectNamedOnTheCommandLine()
        Dim strProject As String = Path.Combine(UI.NewFolder(), "trial.GnG1")
        File.WriteAllText(strProject, "<Info><GnG1_n>4</GnG1_n></Info>")
        Using gng1 As Process = Process.Start(New ProcessStartInfo("mono", "GnG1.exe " & strProject) With {.UseShellExecute = False})
            Try
                ' xdotool exits with 0 only once a window title contains the project name, and the
                ' test waits up to 60 seconds for that.
                Assert.True(UI.WaitFor(Function() UI.Shell("xdotool search --name 'GnG1 1.0 - trial' >/dev/null") = 0, 60), "no window titled after the project")
            Finally
                ' The process is killed whether or not the window appeared, so it never outlives
                ' the test.
                gng1.Kill()
            End Try
        End Using
    End Sub

End Class
