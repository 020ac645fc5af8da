' Runs an encrypted R script on a chosen dataset and parameters file, and handles the main form's
' other buttons and inputs. The KryptonButton4 click checks the inputs, decrypts the script into a
' temp file and names a free results directory. It then builds R's argument string from the option
' controls and starts the selected R engine. With KryptonCheckBox3 clear, it captures R's output
' and error while keeping the form responsive, writes both to a report file and opens it in an
' editor; with it set, it starts R through the shell and blocks until R exits. LaunchedProcess and
' UserRequestedStop are shared with the exit button and ProcessExited, so a run still in progress
' can be found and killed.
Imports System.ComponentModel
Imports System.IO

Partial Public Class MainForm
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Holds the Id of the most recently started R process; it is set right after Proc1.Start.
    ''' </summary>
    Private ProcessID As Integer

    Friend WithEvents KryptonButton1 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonButton5 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonButton4 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonButton3 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonButton2 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonGroup6 As ComponentFactory.Krypton.Toolkit.KryptonGroup

    ''' <summary>
    ''' Its one value, 256, is passed as the second argument on every GetShortPathName call in this
    ''' class.
    ''' </summary>
    Public Enum DirectoryPathLength
        WindowsXP = 256
    End Enum

    ''' <summary>
    ''' Inputs are checked in a fixed order: R engine, dataset, parameters file, then the script
    ''' file. Each failure shows a message and returns before any temp file is made or any process
    ''' is started.
    ''' </summary>
    Private Sub KryptonButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton4.Click

        Dim strKey As String = "<SCRIPT_KEY>"
        Dim oCrypt As New CryptoRegLib.clsCrypto

        Try

            frmSplash.Hide()

            If KryptonComboBox1.Text = "" Then
                MessageBox.Show("Please select an R engine", "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If

            Dim strNativeRPath As String, index As Long
            ' The engine's short path becomes the program that Proc1 starts.
            strNativeRPath = GetShortPathName(KryptonComboBox1.Text, DirectoryPathLength.WindowsXP)

            ' When KryptonCheckBox2 is checked (the /newXML mode), no dataset or parameters file
            ' is required, so strFilename and strParmsFilename may be empty in that mode.
            If strFilename = "" And KryptonCheckBox2.Checked = False Then
                MessageBox.Show("Please select the dataset file name", "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If

            If strParmsFilename = "" And KryptonCheckBox2.Checked = False Then
                MessageBox.Show("Please select the parameters file name", "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If

            If Not System.IO.File.Exists(KryptonComboBox2.Text) Then
                MessageBox.Show("The R script file was not found. Execution aborted!", "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The script in KryptonComboBox2 is decrypted with strKey into a new temp file. R runs
            ' that copy, and the copy is deleted after R has finished further below.
            Dim strTemporaryScript As String = My.Computer.FileSystem.GetTempFileName
            oCrypt.FileDecrypt(KryptonComboBox2.Text, strTemporaryScript, strKey)

            Dim strNativeScriptPath As String
            strNativeScriptPath = GetShortPathName(strTemporaryScript, DirectoryPathLength.WindowsXP)

            '---- create a results directory to save figures -------
            Dim intCounter As Long = 0
            ' The directory is named after the dataset's short path, for example data.csv_results;
            ' if that exists, data.csv_results1, data.csv_results2 and so on are tried until one
            ' is free. It is only named here, not created; if it still doesn't exist after the
            ' run, the report goes to strWorkDirectory instead.
            strResultDirectory = GetShortPathName(strFilename, DirectoryPathLength.WindowsXP) & "_results"
            Do While System.IO.Directory.Exists(strResultDirectory)
                intCounter = intCounter + 1
                strResultDirectory = GetShortPathName(strFilename, DirectoryPathLength.WindowsXP) & "_results" & intCounter.ToString.Trim
            Loop
            '------------------------------------------------------

            Dim strCmdLine As String
            ' The first argument is the decrypted script's short path. Each following value is
            ' glued to its flag with no space (for example /file followed straight by the
            ' dataset's short path), and flags are separated by single spaces.
            strCmdLine = strNativeScriptPath

            strCmdLine = strCmdLine & " /file" & GetShortPathName(strFilename, DirectoryPathLength.WindowsXP)
            strCmdLine = strCmdLine & " /parms" & GetShortPathName(strParmsFilename, DirectoryPathLength.WindowsXP)

            ' KryptonCheckBox1 (/readparsetup) takes precedence over KryptonCheckBox2 (/newXML);
            ' the analysis options below are appended only when neither box is checked.
            If KryptonCheckBox1.Checked Then
                strCmdLine = strCmdLine & " /readparsetup"
            ElseIf KryptonCheckBox2.Checked Then
                strCmdLine = strCmdLine & " /newXML"
            Else

                If KryptonCheckBox5.Checked Then
                    strCmdLine = strCmdLine & " /plots"
                End If

                ' In each radio group the first checked button in this order wins; if none is
                ' checked, that group adds no flag.
                If KryptonRadioButton6.Checked Then
                    strCmdLine = strCmdLine & " /fmt0"
                ElseIf KryptonRadioButton5.Checked Then
                    strCmdLine = strCmdLine & " /fmt1"
                ElseIf KryptonRadioButton4.Checked Then
                    strCmdLine = strCmdLine & " /fmt2"
                End If

                If KryptonRadioButton1.Checked Then
                    strCmdLine = strCmdLine & " /nls0"
                ElseIf KryptonRadioButton2.Checked Then
                    strCmdLine = strCmdLine & " /nls1"
                ElseIf KryptonRadioButton3.Checked Then
                    strCmdLine = strCmdLine & " /nls2"
                End If

                If KryptonRadioButton9.Checked Then
                    strCmdLine = strCmdLine & " /gphtype0"
                ElseIf KryptonRadioButton8.Checked Then
                    strCmdLine = strCmdLine & " /gphtype1"
                ElseIf KryptonRadioButton7.Checked Then
                    strCmdLine = strCmdLine & " /gphtype2"
                ElseIf KryptonRadioButton10.Checked Then
                    strCmdLine = strCmdLine & " /gphtype3"
                End If

                ' The spinner's value is appended as text, so a value of 7 gives " /gphsize7".
                strCmdLine = strCmdLine & " /gphsize" & KryptonNumericUpDown2.Value.ToString.Trim

                If KryptonCheckBox8.Checked Then
                    strCmdLine = strCmdLine & " /scaleSSE"
                End If

                If KryptonCheckBox14.Checked Then
                    strCmdLine = strCmdLine & " /saveres"
                End If

                ' Exactly one of /res1 or /res0 is always sent in analysis mode.
                If KryptonCheckBox15.Checked Then
                    strCmdLine = strCmdLine & " /res1"
                Else
                    strCmdLine = strCmdLine & " /res0"
                End If

                If KryptonCheckBox6.Checked Then
                    strCmdLine = strCmdLine & " /autoaxes"
                End If

                ' Prefixing "0" turns empty text into 0, so the flag is left out; "2.5" becomes
                ' "02.5", which is 2.5, giving " /p12.5". Text that is not a number makes CDbl
                ' throw, and the run ends in the Catch below.
                If CDbl("0" & KryptonTextBox3.Text) > 0 Then
                    ' The trimmed text is sent as typed, not the parsed number.
                    strCmdLine = strCmdLine & " /p1" & KryptonTextBox3.Text.Trim
                End If

                If CDbl("0" & KryptonTextBox4.Text) > 0 Then
                    strCmdLine = strCmdLine & " /p2" & KryptonTextBox4.Text.Trim
                End If

                If KryptonTextBox8.Text.Trim <> "" Then
                    strCmdLine = strCmdLine & " /sn1" & KryptonTextBox8.Text.Trim
                End If

                If KryptonTextBox9.Text.Trim <> "" Then
                    strCmdLine = strCmdLine & " /sn2" & KryptonTextBox9.Text.Trim
                End If

                If KryptonTextBox10.Text.Trim <> "" Then
                    strCmdLine = strCmdLine & " /sn3" & KryptonTextBox10.Text.Trim
                End If

                ' The /x list is sent only while KryptonCheckBox4 is checked, which also enables
                ' KryptonTextBox5. Spaces become commas, so "1 2 3" gives "/x1,2,3", and a double
                ' space gives an empty entry such as "1,,2".
                If KryptonCheckBox4.Checked = True Then
                    If KryptonTextBox5.Text <> "" Then
                        strCmdLine = strCmdLine & " /x" & KryptonTextBox5.Text.Trim.Replace(" ", ",")
                    End If
                End If

                ' /gn is always sent in analysis mode, using the parsed number: an empty box gives
                ' "/gn0" and "3.50" gives "/gn3.5".
                strCmdLine = strCmdLine & " /gn" & CDbl("0" & KryptonTextBox6.Text.Trim).ToString

            End If

            ''''''''''''''Aplication Call'''''''''''''''''''''''
            Dim Proc1 As New Process
            Dim OutputRead, ErrorRead As String
            Dim myNewEditor As New frmEditor

            ' Refresh and DoEvents paint the "R Running..." label before the slower launch steps
            ' begin.
            Me.KryptonLabel10.Text = "R Running..."
            Me.KryptonLabel10.Visible = True
            Me.KryptonLabel10.StateCommon.ShortText.Color1 = Me.KryptonLabel9.StateCommon.ShortText.Color1

            Me.KryptonLabel10.Refresh()
            System.Windows.Forms.Application.DoEvents()

            Me.Cursor = Cursors.WaitCursor

            Proc1.StartInfo.FileName = strNativeRPath

            Proc1.StartInfo.Arguments = strCmdLine

            Proc1.StartInfo.WindowStyle = ProcessWindowStyle.Normal

            Me.Timer1.Enabled = True
            Me.Timer1.Interval = 3000
            Me.Timer1.Start()
            ' LaunchedProcess is set before Start, so the exit button can find this run and kill
            ' it.
            LaunchedProcess = Proc1

            ' Redirecting output and error requires UseShellExecute to be False. Exited is wired
            ' to ProcessExited only in this mode.
            If Not KryptonCheckBox3.Checked Then

                '''''''''''''''Do not wait for results to be displayed in a Window'''''''''''''''''
                Proc1.StartInfo.UseShellExecute = False
                Proc1.StartInfo.CreateNoWindow = True
                Proc1.StartInfo.RedirectStandardOutput = True
                Proc1.StartInfo.RedirectStandardError = True
                Proc1.EnableRaisingEvents = True
                AddHandler Proc1.Exited, AddressOf ProcessExited

            Else

                'Result will be displayed into a new windows (in Rgui)
                Proc1.StartInfo.UseShellExecute = True
                Proc1.StartInfo.CreateNoWindow = False

            End If

            ' This flag is reset before every start, so ProcessExited reports a kill only when the
            ' stop was requested during this run.
            UserRequestedStop = False
            Proc1.Start()

            ProcessID = Proc1.Id

            If Not KryptonCheckBox3.Checked Then

                Dim ReadStandardOutput, ReadStandardError As IO.StreamReader

                ReadStandardOutput = Proc1.StandardOutput
                ReadStandardError = Proc1.StandardError

                ' While R runs, KryptonButton3 is the only one of these buttons left enabled (per
                ' the Catch comment below, it is the Stop button). The same set is restored after
                ' the run.
                Me.KryptonButton2.Enabled = False
                Me.KryptonButton5.Enabled = False
                Me.KryptonButton4.Enabled = False
                Me.KryptonButton1.Enabled = False
                Me.KryptonButton3.Enabled = True
                Me.KryptonComboBox1.Enabled = False

                Me.TextBox7.Text = ""

                Me.Timer2.Enabled = True
                Me.Timer2.Start()

                With Me.KryptonGroup6
                    .Visible = True
                    .BringToFront()
                End With

                ' DoEvents keeps the form painting and clickable while R runs. Output and error
                ' are read while R runs, so a full pipe never holds R back.
                Dim taskOutput As Threading.Tasks.Task(Of String) = ReadStandardOutput.ReadToEndAsync()
                Dim taskError As Threading.Tasks.Task(Of String) = ReadStandardError.ReadToEndAsync()
                ' Other handlers on this form, including the exit button, can run inside this
                ' loop, which ends only when R exits.
                Do While Not Proc1.HasExited
                    System.Windows.Forms.Application.DoEvents()
                Loop

                Me.Timer2.Stop()

                With Me.KryptonGroup6
                    .Visible = False
                    .SendToBack()
                End With

                ' Result waits for the reader started above to finish, then returns all of R's
                ' standard output as one string.
                OutputRead = taskOutput.Result
                Dim Lines() As String

                ' The output is split on LF, and each non-empty line is prefixed with a newline:
                ' "a" LF "b" LF gives {"a","b",""}, so strMsg becomes newline, a, newline, b. Text
                ' with no LF is used as it is, and empty output becomes newline plus "None".
                Lines = Split(OutputRead, vbLf)

                Dim strMsg As String = String.Empty

                If Lines.Length > 1 Then
                    For index = 0 To Lines.Length - 1
                        If Lines(index) <> "" Then
                            strMsg += Environment.NewLine & Lines(index)
                        End If
                    Next index
                Else
                    If OutputRead.Length > 0 Then
                        strMsg = OutputRead
                    Else
                        strMsg = Environment.NewLine & "None"
                    End If
                End If

                ' The error stream is formatted the same way as the output above.
                ErrorRead = taskError.Result

                Dim ErrLines() As String
                ErrLines = Split(ErrorRead, vbLf)

                Dim strWarningsMsg As String = String.Empty

                If ErrLines.Length > 1 Then
                    For index = 0 To ErrLines.Length - 1
                        If ErrLines(index) <> "" Then
                            strWarningsMsg += Environment.NewLine & ErrLines(index)
                        End If
                    Next index
                Else
                    If ErrorRead.Length > 0 Then
                        strWarningsMsg = ErrorRead
                    Else
                        strWarningsMsg = Environment.NewLine & "None"
                    End If
                End If

                Proc1.EnableRaisingEvents = False

                Me.KryptonButton2.Enabled = True
                Me.KryptonButton5.Enabled = True
                Me.KryptonButton4.Enabled = True
                Me.KryptonButton1.Enabled = True
                Me.KryptonButton3.Enabled = False
                Me.KryptonComboBox1.Enabled = True

                Dim strTextOutput As String
                Dim strTextFile As String
                ' The report is named warnings.txt, or warnings1.txt, warnings2.txt and so on if
                ' that name is taken, in the results directory. If that directory doesn't exist,
                ' the same naming is used in strWorkDirectory.
                strTextFile = getDistinctFilename(strResultDirectory & "\warnings.txt")
                If Not System.IO.Directory.Exists(strResultDirectory) Then strTextFile = getDistinctFilename(strWorkDirectory & "\warnings.txt")


                ' The header names strGnG1Filename (only its file name) and the current time.
                ' Warnings are listed before output.
                strTextOutput = "File: " & IO.Path.GetFileName(strGnG1Filename) & System.Environment.NewLine & _
                "Date: " & Format(Now, "MMM/dd/yyyy hh:mm:ss") & System.Environment.NewLine & _
                System.Environment.NewLine & System.Environment.NewLine & _
                "Warnings from R Script" & System.Environment.NewLine & _
                "------------------------------------" & _
                strWarningsMsg & System.Environment.NewLine & System.Environment.NewLine & System.Environment.NewLine & _
                "Output (Last to First)" & System.Environment.NewLine & _
                "--------------------------------" & _
                strMsg & System.Environment.NewLine

                ' The False argument overwrites any existing file, although getDistinctFilename
                ' has already chosen a free name.
                My.Computer.FileSystem.WriteAllText(strTextFile, strTextOutput, False)

                ' The report's path goes into the editor's TextBox2, and the editor is shown
                ' without blocking this form.
                myNewEditor.TextBox2.Text = strTextFile
                myNewEditor.Text = "Editor - " & IO.Path.GetFileName(strTextFile)
                myNewEditor.Show()

                ReadStandardOutput.Close()
                ReadStandardError.Close()

                ReadStandardOutput = Nothing
                ReadStandardError = Nothing

            Else

                '''''''''''''''wait here for process to exit to enable/disable buttons'''''''''''''
                Proc1.WaitForExit()

            End If

            ' Both run modes reach this point only after R has exited.
            Me.Cursor = Cursors.Default

            If Not Proc1.HasExited Then
                Proc1.Kill()
                LaunchedProcess = Nothing
            End If

            ' The decrypted copy of the script is removed after R has finished with it.
            IO.File.Delete(strTemporaryScript)

            Me.KryptonLabel10.Visible = False
            Me.KryptonLabel10.StateCommon.ShortText.Color1 = Me.KryptonLabel9.StateCommon.ShortText.Color1

            Dim strQuitCode As String

            ' Exit codes 25, 26 and 27 are given the names shown, 0 means success and -1 means
            ' stopped by the user. Any other code is shown as a number, for example 1 shows as
            ' "1".
            If Proc1.ExitCode = 0 Then 'Quit sucessfully
                strQuitCode = "Quit sucessfully"
            ElseIf Proc1.ExitCode = 25 Then 'Library not found
                strQuitCode = "Library not found"
            ElseIf Proc1.ExitCode = 26 Then 'XML file was created
                strQuitCode = "XML file was created"
            ElseIf Proc1.ExitCode = 27 Then 'Data file not found
                strQuitCode = "Data file not found"
            ElseIf Proc1.ExitCode = -1 Then 'User stopped
                strQuitCode = "User stopped"
            Else
                strQuitCode = Proc1.ExitCode.ToString
            End If

            MessageBox.Show("GnG1 execution was closed at: " & Proc1.ExitTime & Environment.NewLine & "Quit code: " & strQuitCode, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' LaunchedProcess is cleared, so the exit button no longer treats a run as active.
            Proc1.Close()
            Proc1 = Nothing
            LaunchedProcess = Nothing

        Catch ex As Exception

            ' Any exception from validation, decryption, launch or report writing lands here, and
            ' the method returns without deleting the temp script.
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Me.KryptonLabel10.Visible = False
            ' The form is given back as it was before the run; Stop stays as it is, for an R that
            ' still runs.
            Me.Timer2.Stop()
            Me.Cursor = Cursors.Default
            Me.KryptonButton2.Enabled = True
            Me.KryptonButton5.Enabled = True
            Me.KryptonButton4.Enabled = True
            Me.KryptonButton1.Enabled = True
            Me.KryptonComboBox1.Enabled = True
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Raised when R exits in redirected mode. A Process without a SynchronizingObject raises
    ''' Exited on a thread-pool thread, not on the form's thread. The message appears only if
    ''' UserRequestedStop is True at that moment.
    ''' </summary>
    Private Sub ProcessExited(sender As Object, e As EventArgs)

        Dim process As Process = DirectCast(sender, Process)

        If process IsNot Nothing And UserRequestedStop = True Then
            MessageBox.Show("The process ID " & process.Id & " was killed at: " & process.ExitTime & "." & Environment.NewLine & "Exit Code: " & process.ExitCode)
        End If

    End Sub

    ''' <summary>
    ''' Returns the name unchanged if no file has it; otherwise a counter is put before the
    ''' extension, starting at 1: C:\r\warnings.txt becomes C:\r\warnings1.txt, then warnings2.txt,
    ''' until a free name is found. The path parts are always taken from the original name, so
    ''' counters never pile up.
    ''' </summary>
    Public Function getDistinctFilename(ByVal strFilename As String) As String

        Dim strPath, strFname, strExtension, strUniqueName As String

        Dim counter As Integer = 1
        strUniqueName = strFilename

        Do While (System.IO.File.Exists(strUniqueName))

            strPath = System.IO.Path.GetDirectoryName(strFilename)
            strFname = System.IO.Path.GetFileNameWithoutExtension(strFilename)
            strExtension = System.IO.Path.GetExtension(strFilename)

            strUniqueName = strPath & "\" & strFname & counter.ToString.Trim & strExtension

            counter = counter + 1

        Loop

        Return strUniqueName

    End Function


    ''' <summary>
    ''' The About box is modal, so this form waits until it is closed.
    ''' </summary>
    Private Sub KryptonButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton6.Click

        Dim aboutBox As New frmAbout
        aboutBox.ShowDialog()

    End Sub


    ''' <summary>
    ''' First any open frmSplash is closed; an exception there disposes the form at once. Then the
    ''' user confirms. If a tracked R process is still running, confirming kills it before disposing
    ''' the form.
    ''' </summary>
    Private Sub KryptonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton1.Click

        Dim proc1 As Process = LaunchedProcess

        Try

            If IsFormVisible("frmSplash", False, False, True) = True Then

                frmSplash.Close()

            End If

        Catch ex As System.Exception

            Me.Dispose()

        End Try

        ' LaunchedProcess is Nothing before the first run and after a run has completed normally.
        If IsNothing(proc1) Then

            If MessageBox.Show("Do you want to exit GnG1?", "GnG1 Models", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                proc1 = Nothing
                Me.Dispose()

            End If

        Else

            Try

                If Not proc1.HasExited Then

                    If MessageBox.Show("The process " & proc1.Id & " is active and running. Do you want to stop it and exit GnG1?", "GnG1 Models", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                        proc1.Kill()

                        proc1 = Nothing
                        Me.Dispose()

                    End If

                Else

                    If MessageBox.Show("Do you want to exit GnG1?", "GnG1 Models", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                        proc1 = Nothing
                        Me.Dispose()

                    End If

                End If

            Catch ex As System.Exception

                ' When an error occurs, the tracked process is killed and the form is disposed
                ' without asking again.
                MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
                proc1.Kill()
                proc1 = Nothing
                Me.Dispose()

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Starts Rgui.EXE from the folder of the selected engine's path; nothing happens if no engine
    ''' is selected or no Rgui.EXE is in that folder. It has no Handles clause, so only code that
    ''' wires it up can run it.
    ''' </summary>
    Private Sub KryptonButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.KryptonComboBox1.Text <> "" Then

            Dim Proc1 As New Process
            Dim strRFilename As String

            strRFilename = Path.GetDirectoryName(Me.KryptonComboBox1.Text) & "\Rgui.EXE"

            If File.Exists(strRFilename) Then

                Proc1.StartInfo.FileName = strRFilename
                Proc1.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                Proc1.StartInfo.UseShellExecute = True
                Proc1.StartInfo.CreateNoWindow = False

                Proc1.Start()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Plot mode disables the output options and clears KryptonCheckBox1 and 2, so /plots is never
    ''' sent with /readparsetup or /newXML. Leaving plot mode enables them all again.
    ''' </summary>
    Private Sub KryptonCheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonCheckBox5.CheckedChanged

        If Me.KryptonCheckBox5.Checked Then


            ' Disabling only greys these controls out: their current values, such as
            ' KryptonTextBox6's /gn value, are still read when the command line is built.
            Me.KryptonGroup3.Enabled = False
            Me.KryptonTextBox6.Enabled = False
            Me.KryptonCheckBox15.Enabled = False
            Me.KryptonCheckBox6.Enabled = False
            Me.KryptonCheckBox14.Enabled = False
            Me.KryptonCheckBox8.Enabled = False
            Me.KryptonTextBox8.Enabled = False
            Me.KryptonTextBox9.Enabled = False
            Me.KryptonTextBox10.Enabled = False
            With Me.KryptonCheckBox1
                .Checked = False
                .Enabled = False
            End With
            With Me.KryptonCheckBox2
                .Checked = False
                .Enabled = False
            End With

        Else

            Me.KryptonGroup3.Enabled = True
            Me.KryptonTextBox6.Enabled = True
            Me.KryptonCheckBox15.Enabled = True
            Me.KryptonCheckBox6.Enabled = True
            Me.KryptonCheckBox14.Enabled = True
            Me.KryptonCheckBox8.Enabled = True
            Me.KryptonTextBox8.Enabled = True
            Me.KryptonTextBox9.Enabled = True
            Me.KryptonTextBox10.Enabled = True
            Me.KryptonCheckBox1.Enabled = True
            Me.KryptonCheckBox2.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Keeps KryptonTextBox5 editable only while KryptonCheckBox4 is checked, which matches when /x
    ''' is sent.
    ''' </summary>
    Private Sub KryptonCheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonCheckBox4.CheckedChanged

        If Me.KryptonCheckBox4.Checked Then
            Me.KryptonTextBox5.Enabled = True
        Else
            Me.KryptonTextBox5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Only the first dropped file is used. It is added to the list on every drop, so dropping the
    ''' same file twice lists it twice.
    ''' </summary>
    Private Sub KryptonComboBox2_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles KryptonComboBox2.DragDrop

        Dim strScriptFilename As String
        strScriptFilename = e.Data.GetData(DataFormats.FileDrop)(0)

        With Me.KryptonComboBox2

            .Items.Add(strScriptFilename)
            .Text = strScriptFilename

        End With

    End Sub

    ''' <summary>
    ''' Only file drops get the Copy effect. Any other data keeps the default effect, and the drop
    ''' is refused.
    ''' </summary>
    Private Sub KryptonComboBox2_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles KryptonComboBox2.DragEnter

        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effect = DragDropEffects.Copy
        End If

    End Sub


    ''' <summary>
    ''' Buttons 13 and 14 are hidden and the busy label is shown while getREngines runs, then all
    ''' three are switched back.
    ''' </summary>
    Private Sub KryptonButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton14.Click

        Me.Cursor = Cursors.WaitCursor

        Me.KryptonButton13.Visible = False
        Me.KryptonButton14.Visible = False
        Me.KryptonLabel10.Visible = True

        getREngines(Nothing)
        Me.KryptonButton13.Visible = True
        Me.KryptonButton14.Visible = True
        Me.KryptonLabel10.Visible = False

        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Opens Rgui.EXE from the folder of the selected engine's path in its own window, without
    ''' waiting for it.
    ''' </summary>
    Private Sub KryptonButton13_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton13.Click

        If Me.KryptonComboBox1.Text <> "" Then

            Dim Proc1 As New Process
            Dim strRFilename As String

            strRFilename = Path.GetDirectoryName(Me.KryptonComboBox1.Text) & "\Rgui.EXE"

            If File.Exists(strRFilename) Then

                Proc1.StartInfo.FileName = strRFilename
                Proc1.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                Proc1.StartInfo.UseShellExecute = True
                Proc1.StartInfo.CreateNoWindow = False

                Proc1.Start()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True if any open form's Name matches, ignoring case. Only the first match gets the
    ''' requested actions, and the method returns right after Close, so the OpenForms collection is
    ''' not walked after it changes.
    ''' </summary>
    Private Function IsFormVisible(ByVal myForm As String, ByVal BringToFront As Boolean, ByVal SendToBack As Boolean, ByVal CloseIt As Boolean) As Boolean
        Dim i As Integer

        For i = 0 To My.Application.OpenForms.Count - 1
            If My.Application.OpenForms.Item(i).Name.ToUpper = myForm.ToUpper Then
                If BringToFront Then My.Application.OpenForms.Item(i).BringToFront()
                If SendToBack Then My.Application.OpenForms.Item(i).SendToBack()
                If CloseIt Then My.Application.OpenForms.Item(i).Close()

                Return True

            End If
        Next

        Return False 'form is not currently laoded
    End Function

    Private Sub KryptonComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonComboBox2.SelectedIndexChanged

        ' The tooltip shows the full script path, which may be too long for the box to display.
        Me.ToolTip1.SetToolTip(Me.KryptonComboBox2.ComboBox, Me.KryptonComboBox2.Text)

    End Sub

    Private Sub KryptonComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonComboBox1.SelectedIndexChanged

        Me.ToolTip1.SetToolTip(Me.KryptonComboBox1.ComboBox, Me.KryptonComboBox1.Text)

    End Sub

    Private Sub KryptonTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonTextBox1.TextChanged

        ' Keeps strFilename equal to the box's text; the run reads strFilename, not the box.
        If strFilename <> Me.KryptonTextBox1.Text Then strFilename = Me.KryptonTextBox1.Text

        Me.ToolTip1.SetToolTip(Me.KryptonTextBox1.TextBox, strFilename)

    End Sub

    Private Sub KryptonTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonTextBox2.TextChanged

        ' The tooltip shows strParmsFilename, which this handler doesn't update from the box's
        ' text, unlike strFilename above.
        Me.ToolTip1.SetToolTip(Me.KryptonTextBox2.TextBox, strParmsFilename)

    End Sub


End Class
