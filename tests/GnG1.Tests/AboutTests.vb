''' <summary>
''' Drives the About window opened from the main form. One test reads the shown version and presses
''' register, expecting a single refusal. The other presses update three times against the files
''' under UI.ServerRoot: first with update.txt at the shown version, then with a new version and a
''' large zip whose download is cancelled, then with a real zip and its SHA-256. Both go through
''' InAbout, which arranges the action on the About window, clicks KryptonButton6 and returns the
''' recorded messages in the order they came.
''' </summary>
Public Class AboutTests

    ''' <summary>
    ''' Opens About from the main window, does the action in it, then Return; answers the messages
    ''' with the answers and gives them back.
    ''' </summary>
    Private Shared Function InAbout(ByVal action As Action(Of GnG1.frmAbout), ByVal ParamArray answers() As String) As List(Of String)
        Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User(answers)
            UI.When(Function() Application.OpenForms.OfType(Of GnG1.frmAbout).Any(),
                    Sub()
                        ' Single fails the test if more than one About window is open at this
                        ' point.
                        Dim about As GnG1.frmAbout = Application.OpenForms.OfType(Of GnG1.frmAbout).Single()
                        action(about)
                        ' KryptonButton2 is pressed only after the action, so every click the
                        ' action makes happens while About is still open.
                        about.KryptonButton2.PerformClick()
                    End Sub)
            form.KryptonButton6.PerformClick()
            Return user.Messages
        End Using
    End Function

    <Fact>
    Public Sub About_ShowsTheVersionAndRegisterRefuses()
        UI.Run(Sub()
                   Dim strVersion As String = Nothing
                   Dim messages As List(Of String) = InAbout(Sub(about)
                                                                 strVersion = about.KryptonLabel3.Text
                                                                 about.KryptonButton4.PerformClick()
                                                             End Sub)
                   ' KryptonLabel3 is read inside the action because About is closed again by the
                   ' time InAbout returns.
                   Assert.Equal("Version 1.0.0.0", strVersion)
                   ' messages.Single also fails when register shows no message or more than one.
                   Assert.StartsWith("This copy of GnG1 Models is not registered", messages.Single())
               End Sub)
    End Sub

    <Fact>
    Public Sub Update_SaysWhenCurrentOrDownloadsWithCancelInstallsAndStartsTheSetup()
        UI.StartServer()
        Dim strUpdate As String = Path.Combine(UI.ServerRoot, "update.txt")
        Dim strZip As String = Path.Combine(UI.ServerRoot, "gng1_setup.zip")
        ' Same version as About shows, so the first update press must report that it is current.
        File.WriteAllText(strUpdate, "gng1,1.0.0.0;")
        Dim strSaved As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "gng1_setup_1-0-0-1.zip")
        File.Delete(strSaved)
        UI.Run(Sub()
                   Dim messages As List(Of String) = InAbout(
                       Sub(about)
                           ' First press, answered "OK": the version matches, giving message 0.
                           about.KryptonButton5.PerformClick()
                           File.WriteAllText(strUpdate, "gng1,1.0.0.1;")
                           ' A VB array is sized by its upper bound, so this zip holds 40 × 1024 ×
                           ' 1024 + 1 = 41,943,041 zero bytes.
                           File.WriteAllBytes(strZip, New Byte(40 * 1024 * 1024) {})
                           ' frmWebUpdate's KryptonButton1 is found by name; message 2 must then
                           ' end with the cancel text.
                           UI.When(Function() Application.OpenForms.OfType(Of WebUpdate.frmWebUpdate).Any(),
                                   Sub() CType(Application.OpenForms.OfType(Of WebUpdate.frmWebUpdate).Single().Controls("KryptonButton1"), Button).PerformClick())
                           ' Second press: "Yes" answers the download question (message 1), "OK"
                           ' the cancel message (message 2).
                           about.KryptonButton5.PerformClick()
                           File.Delete(strZip)
                           Using archive As Compression.ZipArchive = Compression.ZipFile.Open(strZip, Compression.ZipArchiveMode.Create)
                               ' The zip is rebuilt to hold gng1_setup.exe, taken from the current
                               ' directory.
                               Compression.ZipFileExtensions.CreateEntryFromFile(archive, "gng1_setup.exe", "gng1_setup.exe")
                           End Using
                           ' The line becomes name,version,hash; BitConverter writes "AB-CD-…", so
                           ' the dashes are removed to leave plain uppercase hex.
                           File.WriteAllText(strUpdate, "gng1,1.0.0.1," & BitConverter.ToString(Security.Cryptography.SHA256.Create().ComputeHash(File.ReadAllBytes(strZip))).Replace("-", "") & ";")
                           ' Third press: "Yes" to the download question (message 3), then "No" to
                           ' message 4, the success message.
                           about.KryptonButton5.PerformClick()
                       End Sub, "OK", "Yes", "OK", "Yes", "No")
                   Assert.Equal("The current version is the latest version", messages(0))
                   Assert.Equal("Do you want to download and install the latest version?", messages(1))
                   Assert.EndsWith("User cancelled download.", messages(2))
                   Assert.StartsWith("The download was successful", messages(4))
               End Sub)
        Assert.True(File.Exists(strSaved))
        ' pkill exits 0 only when it matched a process; the [g] bracket keeps the pattern from
        ' matching the shell's own command line, which holds "[g]ng1".
        Assert.True(UI.WaitFor(Function() UI.Shell("pkill -f [g]ng1_setup.exe") = 0, 20), "the setup did not start")
        File.Delete(strSaved)
    End Sub

End Class
