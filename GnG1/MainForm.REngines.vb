' Finds installed Rscript executables and lists them for the user, records the input and parameter
' files dropped onto two text boxes, and watches and stops an external process held in
' LaunchedProcess. getREngines runs on the UI thread and scans three install roots, filling
' KryptonComboBox1 and reporting progress on an optional splash screen and on KryptonLabel10.
' Timer1 polls LaunchedProcess to show whether it responds, Timer2 reloads log.txt from
' strResultDirectory at an interval set by KryptonNumericUpDown1, and KryptonButton3 kills the
' process. Both Timer1 and KryptonButton3 set LaunchedProcess back to Nothing, which is the shared
' state between them.
Imports System.IO
Imports System.Collections.ObjectModel

Partial Public Class MainForm
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Disabled while KryptonCheckBox2 is checked and enabled again when it is unchecked.
    ''' </summary>
    Friend WithEvents KryptonGroup2 As ComponentFactory.Krypton.Toolkit.KryptonGroup
    Friend WithEvents KryptonTextBox1 As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents KryptonTextBox2 As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents KryptonCheckBox1 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonCheckBox2 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    ''' <summary>
    ''' Holds seconds; its handler converts the value to milliseconds for Timer2.
    ''' </summary>
    Friend WithEvents KryptonNumericUpDown1 As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    ''' <summary>
    ''' Filled by getREngines with the full path of each Rscript found, in scan order; cleared at
    ''' the start of each scan.
    ''' </summary>
    Friend WithEvents KryptonComboBox1 As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    ''' <summary>
    ''' Status line written both during the engine scan and by Timer1 while a process runs.
    ''' </summary>
    Friend WithEvents KryptonLabel10 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    ''' <summary>
    ''' Its text colour is copied onto KryptonLabel10 to undo the red used for the "Waiting..."
    ''' state.
    ''' </summary>
    Friend WithEvents KryptonLabel9 As ComponentFactory.Krypton.Toolkit.KryptonLabel

#Region "Declarations"

    'Filenames and Scriptname
    Private strFilename As String
    ''' <summary>
    ''' Set by a drop on KryptonTextBox2; checked for existence when KryptonCheckBox2 is ticked.
    ''' </summary>
    Private strParmsFilename As String
    ''' <summary>
    ''' Folder part of strFilename, set in the same drop handler.
    ''' </summary>
    Private strWorkDirectory As String
    ''' <summary>
    ''' Timer2 reads log.txt from this folder on every tick.
    ''' </summary>
    Private strResultDirectory As String

    'Flag to check if user stopped process manually
    Private UserRequestedStop As Boolean

    'For the Process
    Private mProcess As Process

#End Region

#Region "R Script and R Library"
    ''' <summary>
    ''' Scans three roots in fixed order: the x86 Program Files R folder, the x64 Program Files R
    ''' folder, then the per-user Programs\R folder under local app data. In each version folder V
    ''' under a root, it looks for Rscript in V\bin\i386\ and V\bin\x64\, and only when neither
    ''' folder exists does it look in V\bin\. So a V holding both architecture folders adds two
    ''' entries, while one holding only bin adds one. When SplashScreen is Nothing or hidden,
    ''' progress goes only to KryptonLabel10.
    ''' </summary>
    Private Sub getREngines(ByRef SplashScreen As frmSplash)
        ' These two roots come from helpers; the third root is taken directly from the
        ' environment.
        Dim strProgramFilesX86 As String = GetProgramFilesX86Directory()
        Dim strProgramFilesX64 As String = GetProgramFilesX64Directory()
        Dim strLocalAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

        ' Keeps the splash label text as it was before this method, so each later count message
        ' replaces only the appended part instead of stacking.
        Dim strBuffer As String = String.Empty

        ' Clearing first stops repeated scans from adding the same engines again.
        KryptonComboBox1.Items.Clear()

        ' Both checks are needed: a missing splash screen would throw on member access, and a
        ' hidden one gets no updates.
        If IsNothing(SplashScreen) = False Then
            If SplashScreen.Visible = True Then
                strBuffer = SplashScreen.Label5.Text
                SplashScreen.Label5.Text = strBuffer & "Locating R Engines..."
                SplashScreen.Label5.Refresh()
                ' Processes pending window messages so the splash screen stays responsive before
                ' the blocking file system scan starts.
                Application.DoEvents()
            End If
        End If

        'Remove any Scripts from last run
        KryptonButton13.Visible = False
        KryptonButton14.Visible = False
        ' Shown before the scan because the scan runs on the UI thread and the form cannot repaint
        ' until it finishes.
        With KryptonLabel10
            .Visible = True
            .Text = "Locating R Engines ..."
            .Refresh()
            Application.DoEvents()
        End With

        ' An exception in any root ends the whole scan; entries already added stay in the combo
        ' box and the error is shown in a dialog.
        Try
            ' Reused for every root; each root replaces both collections.
            Dim colFolders, colFiles As ReadOnlyCollection(Of String)
            ' Reassigned for each version folder; the later fallback test reads the values left by
            ' the two checks just above it.
            Dim strInstallFolderX86 As String = String.Empty
            Dim strInstallFolderX64 As String = String.Empty
            Dim strInstallFolder As String = String.Empty

            ' Each version of R is expected as a direct subfolder of this root.
            If My.Computer.FileSystem.DirectoryExists(strProgramFilesX86 & "\R\") = True Then
                colFolders = My.Computer.FileSystem.GetDirectories(strProgramFilesX86 & "\R\")

                For intFolder As Integer = 0 To colFolders.Count - 1
                    ' 32-bit binaries of version folder intFolder.
                    strInstallFolderX86 = colFolders.Item(intFolder) & "\bin\i386\"
                    If My.Computer.FileSystem.DirectoryExists(strInstallFolderX86) Then
                        ' Top level only, filtered by the Rscript file name; each match is
                        ' returned as a full path.
                        colFiles = My.Computer.FileSystem.GetFiles(strInstallFolderX86, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "RScript.exe")

                        For intFile As Integer = 0 To colFiles.Count - 1
                            KryptonComboBox1.Items.Add(colFiles.Item(intFile))
                        Next

                        If IsNothing(SplashScreen) = False Then
                            If SplashScreen.Visible = True Then
                                ' The count is the running total over all roots so far, not this
                                ' folder alone; after a second engine is added the text ends in
                                ' "Found 2 R Engines. ".
                                SplashScreen.Label5.Text = strBuffer & "Found " & KryptonComboBox1.Items.Count.ToString.Trim & " R Engines. "
                                SplashScreen.Label5.Refresh()
                            End If
                        End If
                    End If

                    ' 64-bit binaries of the same version folder.
                    strInstallFolderX64 = colFolders.Item(intFolder) & "\bin\x64\"
                    If My.Computer.FileSystem.DirectoryExists(strInstallFolderX64) Then
                        colFiles = My.Computer.FileSystem.GetFiles(strInstallFolderX64, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "RScript.exe")

                        For intFile As Integer = 0 To colFiles.Count - 1
                            KryptonComboBox1.Items.Add(colFiles.Item(intFile))
                        Next

                        If IsNothing(SplashScreen) = False Then
                            If SplashScreen.Visible = True Then
                                SplashScreen.Label5.Text = strBuffer & "Found " & KryptonComboBox1.Items.Count.ToString.Trim & " R Engines. "
                                SplashScreen.Label5.Refresh()
                            End If
                        End If
                    End If

                    ' Fallback for a layout without architecture subfolders. It depends only on
                    ' the folders existing: if bin\x64 exists but holds no Rscript, bin\ is not
                    ' searched.
                    If My.Computer.FileSystem.DirectoryExists(strInstallFolderX86) = False And My.Computer.FileSystem.DirectoryExists(strInstallFolderX64) = False Then
                        strInstallFolder = colFolders.Item(intFolder) & "\bin\"
                        If My.Computer.FileSystem.DirectoryExists(strInstallFolder) Then
                            colFiles = My.Computer.FileSystem.GetFiles(strInstallFolder, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "RScript.exe")

                            For intFile As Integer = 0 To colFiles.Count - 1
                                KryptonComboBox1.Items.Add(colFiles.Item(intFile))
                            Next

                            If IsNothing(SplashScreen) = False Then
                                If SplashScreen.Visible = True Then
                                    SplashScreen.Label5.Text = strBuffer & "Found " & KryptonComboBox1.Items.Count.ToString.Trim & " R Engines. "
                                    SplashScreen.Label5.Refresh()
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Same three-step search as above, applied to the x64 Program Files root.
            If My.Computer.FileSystem.DirectoryExists(strProgramFilesX64 & "\R\") = True Then
                colFolders = My.Computer.FileSystem.GetDirectories(strProgramFilesX64 & "\R\")

                For intFolder As Integer = 0 To colFolders.Count - 1
                    strInstallFolderX86 = colFolders.Item(intFolder) & "\bin\i386\"
                    If My.Computer.FileSystem.DirectoryExists(strInstallFolderX86) Then
                        colFiles = My.Computer.FileSystem.GetFiles(strInstallFolderX86, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "RScript.exe")

                        For intFile As Integer = 0 To colFiles.Count - 1
                            KryptonComboBox1.Items.Add(colFiles.Item(intFile))
                        Next

                        If IsNothing(SplashScreen) = False Then
                            If SplashScreen.Visible = True Then
                                SplashScreen.Label5.Text = strBuffer & "Found " & KryptonComboBox1.Items.Count.ToString.Trim & " R Engines. "
                                SplashScreen.Label5.Refresh()
                            End If
                        End If
                    End If

                    strInstallFolderX64 = colFolders.Item(intFolder) & "\bin\x64\"
                    If My.Computer.FileSystem.DirectoryExists(strInstallFolderX64) Then
                        colFiles = My.Computer.FileSystem.GetFiles(strInstallFolderX64, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "RScript.exe")

                        For intFile As Integer = 0 To colFiles.Count - 1
                            KryptonComboBox1.Items.Add(colFiles.Item(intFile))
                        Next

                        If IsNothing(SplashScreen) = False Then
                            If SplashScreen.Visible = True Then
                                SplashScreen.Label5.Text = strBuffer & "Found " & KryptonComboBox1.Items.Count.ToString.Trim & " R Engines. "
                                SplashScreen.Label5.Refresh()
                            End If
                        End If
                    End If

                    If My.Computer.FileSystem.DirectoryExists(strInstallFolderX86) = False And My.Computer.FileSystem.DirectoryExists(strInstallFolderX64) = False Then
                        strInstallFolder = colFolders.Item(intFolder) & "\bin\"
                        If My.Computer.FileSystem.DirectoryExists(strInstallFolder) Then
                            colFiles = My.Computer.FileSystem.GetFiles(strInstallFolder, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "RScript.exe")

                            For intFile As Integer = 0 To colFiles.Count - 1
                                KryptonComboBox1.Items.Add(colFiles.Item(intFile))
                            Next

                            If IsNothing(SplashScreen) = False Then
                                If SplashScreen.Visible = True Then
                                    SplashScreen.Label5.Text = strBuffer & "Found " & KryptonComboBox1.Items.Count.ToString.Trim & " R Engines. "
                                    SplashScreen.Label5.Refresh()
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Same search for per-user installs under local app data.
            If My.Computer.FileSystem.DirectoryExists(strLocalAppData & "\Programs\R\") = True Then
                colFolders = My.Computer.FileSystem.GetDirectories(strLocalAppData & "\Programs\R\")

                For intFolder As Integer = 0 To colFolders.Count - 1
                    strInstallFolderX86 = colFolders.Item(intFolder) & "\bin\i386\"
                    If My.Computer.FileSystem.DirectoryExists(strInstallFolderX86) Then
                        colFiles = My.Computer.FileSystem.GetFiles(strInstallFolderX86, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "RScript.exe")

                        For intFile As Integer = 0 To colFiles.Count - 1
                            KryptonComboBox1.Items.Add(colFiles.Item(intFile))
                        Next

                        If IsNothing(SplashScreen) = False Then
                            If SplashScreen.Visible = True Then
                                SplashScreen.Label5.Text = strBuffer & "Found " & KryptonComboBox1.Items.Count.ToString.Trim & " R Engines. "
                                SplashScreen.Label5.Refresh()
                            End If
                        End If
                    End If

                    strInstallFolderX64 = colFolders.Item(intFolder) & "\bin\x64\"
                    If My.Computer.FileSystem.DirectoryExists(strInstallFolderX64) Then
                        colFiles = My.Computer.FileSystem.GetFiles(strInstallFolderX64, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "RScript.exe")

                        For intFile As Integer = 0 To colFiles.Count - 1
                            KryptonComboBox1.Items.Add(colFiles.Item(intFile))
                        Next

                        If IsNothing(SplashScreen) = False Then
                            If SplashScreen.Visible = True Then
                                SplashScreen.Label5.Text = strBuffer & "Found " & KryptonComboBox1.Items.Count.ToString.Trim & " R Engines. "
                                SplashScreen.Label5.Refresh()
                            End If
                        End If
                    End If

                    If My.Computer.FileSystem.DirectoryExists(strInstallFolderX86) = False And My.Computer.FileSystem.DirectoryExists(strInstallFolderX64) = False Then
                        strInstallFolder = colFolders.Item(intFolder) & "\bin\"
                        If My.Computer.FileSystem.DirectoryExists(strInstallFolder) Then
                            colFiles = My.Computer.FileSystem.GetFiles(strInstallFolder, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "RScript.exe")

                            For intFile As Integer = 0 To colFiles.Count - 1
                                KryptonComboBox1.Items.Add(colFiles.Item(intFile))
                            Next

                            If IsNothing(SplashScreen) = False Then
                                If SplashScreen.Visible = True Then
                                    SplashScreen.Label5.Text = strBuffer & "Found " & KryptonComboBox1.Items.Count.ToString.Trim & " R Engines. "
                                    SplashScreen.Label5.Refresh()
                                End If
                            End If
                        End If
                    End If
                Next
            End If


        Catch ex As Exception
            ' Only the exception message is shown; the scan does not resume.
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Files, options and the running process"
    ''' <summary>
    ''' Only the first dropped path is kept, and later paths are ignored. Dropping D:\work\input.txt
    ''' sets strFilename to that path and strWorkDirectory to D:\work.
    ''' </summary>
    Private Sub KryptonTextBox1_DragDrop(sender As Object, e As DragEventArgs) Handles KryptonTextBox1.DragDrop
        strFilename = e.Data.GetData(DataFormats.FileDrop)(0)
        strWorkDirectory = Path.GetDirectoryName(strFilename)

        With KryptonTextBox1
            .Text = strFilename
            .ForeColor = Drawing.Color.Black
        End With
    End Sub

    ''' <summary>
    ''' Without the Copy effect the drop is refused, so DragDrop only fires for file drops.
    ''' </summary>
    Private Sub KryptonTextBox1_DragEnter(sender As Object, e As DragEventArgs) Handles KryptonTextBox1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Same as the first box, but no working directory is derived from this path.
    ''' </summary>
    Private Sub KryptonTextBox2_DragDrop(sender As Object, e As DragEventArgs) Handles KryptonTextBox2.DragDrop
        strParmsFilename = e.Data.GetData(DataFormats.FileDrop)(0)

        With KryptonTextBox2
            .Text = strParmsFilename
            .ForeColor = Drawing.Color.Black
        End With
    End Sub

    ''' <summary>
    ''' Accepts only file drops, like the first text box.
    ''' </summary>
    Private Sub KryptonTextBox2_DragEnter(sender As Object, e As DragEventArgs) Handles KryptonTextBox2.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Checking the box asks before overwriting an existing parameters file; when strParmsFilename
    ''' is still Nothing, File.Exists returns False and no question is asked. Answering No unchecks
    ''' the box, which raises this handler again and runs the Else branch, so the group and
    ''' KryptonCheckBox1 end up enabled. A confirmed check disables the group and forces
    ''' KryptonCheckBox1 off, so the two boxes are never both checked.
    ''' </summary>
    Private Sub KryptonCheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles KryptonCheckBox2.CheckedChanged
        If KryptonCheckBox2.Checked = True Then
            If File.Exists(strParmsFilename) Then
                If MessageBox.Show("The file '" & strParmsFilename & "' will be overwritten. Continue?", "GnG1 Models", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    KryptonCheckBox2.Checked = False
                    Exit Sub
                End If
            End If
            KryptonGroup2.Enabled = False
            With KryptonCheckBox1
                .Checked = False
                .Enabled = False
            End With
        Else
            KryptonGroup2.Enabled = True
            KryptonCheckBox1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The value is read as seconds, so 2.5 gives an interval of 2500 ms.
    ''' </summary>
    Private Sub KryptonNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles KryptonNumericUpDown1.ValueChanged
        Timer2.Interval = Convert.ToInt32(KryptonNumericUpDown1.Value * 1000)
    End Sub

    ' The process that will be started, or is running.
    Private Property LaunchedProcess() As Process
        Get
            Return mProcess
        End Get
        Set(ByVal Value As Process)
            mProcess = Value
        End Set
    End Property

    ''' <summary>
    ''' Updates the status label only while the process is alive. After it exits, the label keeps
    ''' its last text and the timer keeps ticking. An InvalidOperationException from the process
    ''' object clears LaunchedProcess and stops this timer.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If LaunchedProcess IsNot Nothing Then
            Try
                If LaunchedProcess.HasExited Then
                Else
                    If LaunchedProcess.Responding Then
                        ' Restores the normal text colour after an earlier red "Waiting..." state.
                        KryptonLabel10.StateCommon.ShortText.Color1 = KryptonLabel9.StateCommon.ShortText.Color1
                        KryptonLabel10.Text = "R Running..."
                    Else
                        KryptonLabel10.StateCommon.ShortText.Color1 = Drawing.Color.Red
                        KryptonLabel10.Text = "Waiting..."
                    End If
                End If
            Catch ex As InvalidOperationException
                LaunchedProcess = Nothing
                Timer1.Stop()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the whole log file on each tick and replaces the text, then moves the caret to the end
    ''' so the newest lines stay in view. A read failure replaces the text with an error that names
    ''' the directory rather than the file.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Try
            With TextBox7
                .Text = My.Computer.FileSystem.ReadAllText(strResultDirectory & "\log.txt")
                .SelectionStart = TextBox7.Text.Length
                .ScrollToCaret()
            End With
        Catch ex As Exception
            TextBox7.Text = "Could not open the file '" & strResultDirectory & "' due to the following error:" & Environment.NewLine & Environment.NewLine & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' A responding process is killed only after the user confirms, and answering No leaves
    ''' everything unchanged. A process that is not responding is killed without asking.
    ''' UserRequestedStop is set only on the confirmed path.
    ''' </summary>
    Private Sub KryptonButton3_Click(sender As Object, e As System.EventArgs) Handles KryptonButton3.Click
        ' If no process is held, the first member access below throws. The Catch then shows the
        ' error.
        Dim Process As Process = LaunchedProcess

        Try

            'check if active
            If Process.Responding Then
                If MessageBox.Show("The process ID " & Process.Id & " is active and running. Do you want to stop it?", "GnG1 Models", MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then


                    UserRequestedStop = True
                    ' Stopping Timer1 first keeps it from writing status text while the process is
                    ' being killed.
                    Timer1.Stop()

                    Process.Kill()

                    'now clear the pointer
                    LaunchedProcess = Nothing
                End If
            Else
                Timer1.Stop()

                Process.Kill()

                ' Once cleared, a further click hits the Nothing case and ends in the error
                ' dialog.
                LaunchedProcess = Nothing
            End If

        Catch ex As Exception
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

End Class
