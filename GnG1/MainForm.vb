' Main window of a partial form class that lets the user pick a data file and a parameter XML
' file, view or edit them in an editor dialog or the shell's associated program, and open a model
' file by drag and drop or from the command line. Several handlers share state through form-level
' fields: the path chosen here feeds strWorkDirectory, which later sets the parameter dialog's
' start folder, and strGnG1Filename plus the AutoOpen flag are set just before KryptonButton2 is
' clicked in code. Loading fills the script and engine lists, may ask the user for missing ones,
' and finishes with an update check.
Option Explicit On
Imports ComponentFactory.Krypton.Toolkit
Imports System.Drawing
Imports System.Xml
Imports System.IO
Imports System.Collections.ObjectModel
Imports WebUpdate
Imports Microsoft.VisualBasic.FileIO

Partial Public Class MainForm
    Inherits KryptonForm

    ''' <summary>
    ''' Controls are declared WithEvents so that the Handles clauses below can bind their Click and
    ''' CheckedChanged events.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents KryptonButton11 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents KryptonButton12 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonCheckBox4 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonCheckBox5 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonTextBox10 As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents KryptonTextBox9 As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents KryptonLabel6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonTextBox8 As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents KryptonLabel11 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonComboBox2 As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents KryptonGroup3 As ComponentFactory.Krypton.Toolkit.KryptonGroup
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents KryptonButton14 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonButton13 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonCheckBox6 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

    ''' <summary>
    ''' Ansi declarations marshal the path strings as ANSI, and the native call writes its result
    ''' into the StringBuilder buffer. The capacity is passed as cchBuffer.
    ''' </summary>
    Private Declare Ansi Function GetShortPathName Lib "kernel32" (ByVal lpszLongPath As String, ByVal lpszShortPath As System.Text.StringBuilder, ByVal cchBuffer As Integer) As Integer
    Private Declare Ansi Function GetLongPathName Lib "kernel32" (ByVal lpszShortPath As String, ByVal lpszLongPath As System.Text.StringBuilder, ByVal cchBuffer As Integer) As Integer

    ''' <summary>
    ''' VB overload resolution sends the three-argument call below to the Declare. The enum value
    ''' widens to Integer and serves both as the buffer capacity and as the length passed to the
    ''' API, so the returned path is at most that long.
    ''' </summary>
    Public Function GetShortPathName(ByVal strPath As String, Optional ByVal enumDirectoryPathLength As DirectoryPathLength = DirectoryPathLength.WindowsXP) As String
        Dim stringFolder As New System.Text.StringBuilder(enumDirectoryPathLength)
        GetShortPathName(strPath, stringFolder, enumDirectoryPathLength)
        Return stringFolder.ToString()

    End Function
    ''' <summary>
    ''' Mirrors GetShortPathName, but converts a short path back to its long form through the same
    ''' fixed-capacity buffer.
    ''' </summary>
    Public Function GetLongPathName(ByVal strPath As String, Optional ByVal enumDirectoryPathLength As DirectoryPathLength = DirectoryPathLength.WindowsXP) As String
        Dim stringFolder As New System.Text.StringBuilder(enumDirectoryPathLength)
        GetLongPathName(strPath, stringFolder, enumDirectoryPathLength)
        Return stringFolder.ToString()
    End Function

    ''' <summary>
    ''' A 64-bit process, or a 32-bit process under WOW64 (which sets PROCESSOR_ARCHITEW6432), has a
    ''' separate x86 Program Files folder. Only a 32-bit process on a 32-bit OS falls back to the
    ''' plain ProgramFiles folder.
    ''' </summary>
    Private Function GetProgramFilesX86Directory() As String
        If IntPtr.Size = 8 OrElse (Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("PROCESSOR_ARCHITEW6432"))) Then
            Return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
        Else
            Return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        End If
    End Function
    ''' <summary>
    ''' Returns the 64-bit Program Files folder, or an empty string when none can be determined.
    ''' This covers a 32-bit OS, and a 64-bit process that still sees PROCESSOR_ARCHITEW6432.
    ''' </summary>
    Private Function GetProgramFilesX64Directory() As String
        Dim stringProgramFiles As String
        If IntPtr.Size = 8 And String.IsNullOrEmpty(Environment.GetEnvironmentVariable("PROCESSOR_ARCHITEW6432")) Then
            Return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        ElseIf IntPtr.Size = 4 And (Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("PROCESSOR_ARCHITEW6432"))) Then
            stringProgramFiles = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            If stringProgramFiles.ToLower.Contains("x86") Then
                ' Cuts the path at "(x86)" and trims the trailing space, for example "C:\Program
                ' Files (x86)" becomes "C:\Program Files".
                Return stringProgramFiles.Substring(0, stringProgramFiles.ToLower.IndexOf("(x86)")).Trim
            Else
                Return String.Empty
            End If
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Selects the data file. Its folder becomes strWorkDirectory, which KryptonButton12 later uses
    ''' as its start folder.
    ''' </summary>
    Private Sub KryptonButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton7.Click
        With OpenFileDialog1
            .FileName = ""
            ' Starts in the GnG1 Files folder under My Documents when that folder exists,
            ' otherwise in the application's own folder.
            If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\GnG1 Files\") = True Then
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\GnG1 Files\"
            Else
                .InitialDirectory = My.Application.Info.DirectoryPath
            End If
            .Filter = "All Files (*.*)|*.*"
            .CheckFileExists = True
            ' Cancelling leaves strFilename, strWorkDirectory and the text box unchanged.
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End With
        strFilename = OpenFileDialog1.FileName
        strWorkDirectory = Path.GetDirectoryName(strFilename)
        With KryptonTextBox1
            .Text = strFilename
            .ForeColor = Color.Black
        End With
    End Sub

    Private Sub KryptonButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton8.Click
        'visualize file
        If File.Exists(strFilename) = False Then
            Exit Sub
        End If
        ' The editor receives the path through its TextBox2, and the same box is read back after
        ' the dialog closes.
        Dim myEditor As New frmEditor
        myEditor.TextBox2.Text = strFilename
        myEditor.Text = "Editor - " & Path.GetFileName(strFilename)
        ' ShowDialog returns when the editor closes, so a new path saved in it is taken over
        ' below.
        myEditor.ShowDialog()
        'open output file for editing
        ' strFilename and the text box change only when the editor holds a different path that
        ' exists on disk.
        If strFilename <> myEditor.TextBox2.Text Then
            If File.Exists(myEditor.TextBox2.Text) Then
                strFilename = myEditor.TextBox2.Text
                KryptonTextBox1.Text = strFilename
            End If
        End If
        myEditor = Nothing
    End Sub

    ''' <summary>
    ''' Does nothing when no existing data file is selected.
    ''' </summary>
    Private Sub KryptonButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton11.Click
        If File.Exists(strFilename) = False Then
            Exit Sub
        End If
        'open output file in associated program 
        Process.Start(New ProcessStartInfo(strFilename) With {.WindowStyle = ProcessWindowStyle.Normal})?.Close()
    End Sub

    ''' <summary>
    ''' Same editor round trip as KryptonButton8, applied to the parameter file and KryptonTextBox2.
    ''' </summary>
    Private Sub KryptonButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton9.Click
        'visualize scenario file
        If File.Exists(strParmsFilename) = False Then
            Exit Sub
        End If
        Dim myEditor As New frmEditor
        myEditor.TextBox2.Text = strParmsFilename
        myEditor.Text = "Editor - " & Path.GetFileName(strParmsFilename)
        myEditor.ShowDialog()
        'open output file for editing
        If strParmsFilename <> myEditor.TextBox2.Text Then
            If File.Exists(myEditor.TextBox2.Text) Then
                strParmsFilename = myEditor.TextBox2.Text
                KryptonTextBox2.Text = strParmsFilename
            End If
        End If
        myEditor = Nothing
    End Sub


    ''' <summary>
    ''' Selects the parameter XML file. The dialog suggests gng1par.xml and starts in the data
    ''' file's folder once one has been chosen.
    ''' </summary>
    Private Sub KryptonButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton12.Click
        With OpenFileDialog1
            .FileName = "gng1par.xml"
            If strWorkDirectory <> "" Then
                .InitialDirectory = strWorkDirectory
            Else
                .InitialDirectory = My.Application.Info.DirectoryPath
            End If
            .Filter = "XML Files (*.XML)|*.XML"
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End With
        strParmsFilename = OpenFileDialog1.FileName
        With KryptonTextBox2
            .Text = strParmsFilename
            .ForeColor = Color.Black
        End With
    End Sub

    ''' <summary>
    ''' Same as KryptonButton11, but for the parameter file.
    ''' </summary>
    Private Sub KryptonButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton10.Click
        If File.Exists(strParmsFilename) = False Then
            Exit Sub
        End If
        'open output file in associated program 
        Process.Start(New ProcessStartInfo(strParmsFilename) With {.WindowStyle = ProcessWindowStyle.Normal})?.Close()
    End Sub

    ''' <summary>
    ''' Checking KryptonCheckBox1 disables KryptonGroup2 and forces KryptonCheckBox2 and
    ''' KryptonCheckBox5 off. Unchecking it re-enables these controls but does not restore their
    ''' earlier checked state.
    ''' </summary>
    Private Sub KryptonCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonCheckBox1.CheckedChanged
        If KryptonCheckBox1.Checked = True Then
            KryptonGroup2.Enabled = False
            With KryptonCheckBox2
                .Checked = False
                .Enabled = False
            End With
            With KryptonCheckBox5
                .Checked = False
                .Enabled = False
            End With
        Else
            KryptonGroup2.Enabled = True
            KryptonCheckBox2.Enabled = True
            KryptonCheckBox5.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Only the first dropped file is used. AutoOpen is True only while KryptonButton2's click
    ''' runs, so that handler can tell this call apart from a user click.
    ''' </summary>
    Private Sub frmGnG1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        strGnG1Filename = e.Data.GetData(DataFormats.FileDrop)(0)
        AutoOpen = True
        KryptonButton2.PerformClick()
        AutoOpen = False
    End Sub

    ''' <summary>
    ''' Accepts only file drops. Any other data keeps the default effect, so the DragDrop event is
    ''' not raised for it.
    ''' </summary>
    Private Sub frmGnG1_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' With no launched process the form is disposed and closes. A running process needs the user's
    ''' confirmation: Yes kills it, No cancels the close. A process that has already exited lets the
    ''' close go ahead without a prompt.
    ''' </summary>
    Private Sub frmGnG1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If IsNothing(LaunchedProcess) = True Then
            LaunchedProcess = Nothing
            Me.Dispose()
            Exit Sub
        Else
            Try
                If LaunchedProcess.HasExited = False Then
                    If MessageBox.Show("The process " & LaunchedProcess.Id & " is active and running. Do you want to stop it and exit GnG1?", "GnG1 Models", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        LaunchedProcess.Kill()
                        Me.Dispose()
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                e.Cancel = True
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The splash form stays on screen during startup, and its Label5 shows progress. DoEvents
    ''' calls let both forms repaint while the long searches run on the UI thread.
    ''' </summary>
    Private Sub frmGnG1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim frm As New frmSplash
        frm.Show()
        Application.DoEvents()
        Dim colScripts As ReadOnlyCollection(Of String)
        Dim strProgramFilesBase As String = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        Dim strDocsDirectory As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Dim intI As Integer
        Dim strTemp As String = ""
        Me.Text = "GnG1 " & String.Format("{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
        Dim grx As Graphics = Me.CreateGraphics()
        Dim sngScale144Y As Single = 1
        Dim sngScale144X As Single = 1
        ' Form sizes are designed for 144 DPI and scaled to the screen. At 96 DPI the factor is
        ' 96/144 ≈ 0.667, giving a width of CInt(1048 × 0.667) = 699 and a height of CInt(724 ×
        ' 0.667) = 483.
        sngScale144X = grx.DpiX / 144
        sngScale144Y = grx.DpiY / 144
        grx.Dispose()

        Me.Cursor = Cursors.WaitCursor
        Me.Height = CInt(724 * sngScale144Y)
        Me.Width = CInt(1048 * sngScale144X)

        Me.Show()
        frm.Label5.Text = ""
        KryptonComboBox2.Items.Clear()
        If frm.Visible = True Then
            ' strTemp keeps the splash text as a prefix for the progress messages. It was blanked
            ' just above, so the prefix starts empty.
            strTemp = frm.Label5.Text
            frm.Label5.Text = "Locating R Scripts..."
            frm.Label5.Refresh()
            Application.DoEvents()
        End If
        KryptonButton13.Visible = False
        KryptonButton14.Visible = False
        With KryptonLabel10
            .Text = "Locating R Scripts ..."
            .Refresh()
            Application.DoEvents()
        End With
        Try
            ' Script files (*.ZZZ) are gathered recursively, first under My Documents and then
            ' under the application folder. Both sets are appended to the same list.
            If My.Computer.FileSystem.DirectoryExists(strDocsDirectory & "\JALNOVIO\GnG1 Files\Scripts\") = True Then
                colScripts = My.Computer.FileSystem.GetFiles(strDocsDirectory & "\JALNOVIO\GnG1 Files\Scripts\", FileIO.SearchOption.SearchAllSubDirectories, "*.ZZZ")
                For intI = 0 To colScripts.Count - 1
                    KryptonComboBox2.Items.Add(colScripts(intI))
                    If frm.Visible = True Then
                        frm.Label5.Text = strTemp & "Found " & KryptonComboBox2.Items.Count.ToString.Trim & " R Scripts. "
                        frm.Label5.Refresh()
                    End If
                Next
            End If
            colScripts = My.Computer.FileSystem.GetFiles(My.Application.Info.DirectoryPath & "\", FileIO.SearchOption.SearchAllSubDirectories, "*.ZZZ")
            For intI = 0 To colScripts.Count - 1
                KryptonComboBox2.Items.Add(colScripts(intI))
                If frm.Visible = True Then
                    frm.Label5.Text = strTemp & "Found " & KryptonComboBox2.Items.Count.ToString.Trim & " R Scripts. "
                    frm.Label5.Refresh()
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
        If frm.Visible = True Then
            frm.Label5.Text = strTemp & "Found " & KryptonComboBox2.Items.Count.ToString.Trim & " R Scripts. "
            frm.Label5.Refresh()
            Application.DoEvents()
        End If
        ' The engine count reported next is read from KryptonComboBox1 after this call.
        Call getREngines(frm)
        If frm.Visible = True Then
            frm.Label5.Text = strTemp & "Found " & KryptonComboBox1.Items.Count.ToString.Trim & " R Engines. "
            frm.Label5.Refresh()
            Application.DoEvents()
        End If
        ' Command() returns the raw argument string. When it is non-empty, only the first argument
        ' is used, opened through the same AutoOpen and KryptonButton2 path as a drag and drop.
        If Command() <> "" Then
            If frm.Visible = True Then
                strTemp = frm.Label5.Text
                frm.Label5.Text = strTemp & "Processing arguments..."
                frm.Label5.Refresh()
                Application.DoEvents()
            End If
            With KryptonLabel10
                .Visible = True
                .Text = "Processing arguments ..."
                .Refresh()
            End With
            strGnG1Filename = My.Application.CommandLineArgs(0)
            AutoOpen = True
            KryptonButton2.PerformClick()
            AutoOpen = False
        Else
            If frm.Visible = True Then
                strTemp = frm.Label5.Text
                frm.Label5.Text = strTemp & "No arguments found."
                frm.Label5.Refresh()
                Application.DoEvents()
            End If
            With KryptonLabel10
                .Visible = True
                .Text = "No arguments found."
                .Refresh()
            End With
        End If
        KryptonLabel10.Visible = False
        KryptonButton13.Visible = True
        KryptonButton14.Visible = True
        Me.Cursor = Cursors.Default


        ' With no engine found, the splash is closed so the message is not hidden behind it. A
        ' chosen file is accepted only if it exists and is named rscript.exe in any letter case.
        ' Cancelling ends Load here, which skips the script check and the update check.
        If KryptonComboBox1.Items.Count = 0 Then
            frm.Close()
            MessageBox.Show("No R engine was found. Please select the location of RScript.EXE.", "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
            With OpenFileDialog1
                .FileName = "RScript.EXE"
                .InitialDirectory = strProgramFilesBase
                .Filter = "EXE Files (*.EXE)|*.EXE"
                .CheckPathExists = True
                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    If File.Exists(OpenFileDialog1.FileName) = True And (Path.GetFileName(OpenFileDialog1.FileName).ToLower = "rscript.exe") Then
                        KryptonComboBox1.Items.Add(OpenFileDialog1.FileName)
                        KryptonComboBox1.Text = KryptonComboBox1.Items(0)
                    End If
                End If
            End With
        Else
            ' When engines were found, the last one listed becomes the selection.
            KryptonComboBox1.Text = KryptonComboBox1.Items(KryptonComboBox1.Items.Count - 1)
        End If
        ' The same fallback is used for scripts: the user is asked for a *.ZZZ file, and Cancel
        ' exits Load before the update check.
        If KryptonComboBox2.Items.Count = 0 Then
            frm.Close()
            MessageBox.Show("No R scripts was found. Please select the location of *.ZZZ files.", "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
            With OpenFileDialog1
                .FileName = "*.ZZZ"
                .InitialDirectory = strDocsDirectory
                .Filter = "ZZZ Files (*.ZZZ)|*.ZZZ"
                .CheckPathExists = True
                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    If File.Exists(OpenFileDialog1.FileName) = True Then
                        KryptonComboBox2.Items.Add(OpenFileDialog1.FileName)
                        KryptonComboBox2.Text = KryptonComboBox2.Items(0)
                    End If
                End If
            End With
        Else
            ' The last script found becomes the selection, which favours files from the
            ' application folder searched second.
            KryptonComboBox2.Text = KryptonComboBox2.Items(KryptonComboBox2.Items.Count - 1)
        End If
        If KryptonComboBox1.Items.Count > 0 Then
            KryptonButton13.Visible = True
        End If

        Me.Show()
        Application.DoEvents()
        ' The update source URL comes from the UpdateUrl app setting, and the running assembly's
        ' version is passed for comparison.
        Dim myWebUpdate As New WebUpdate.clsWebUpdate
        'use the code below to alter the update information to your informaton
        myWebUpdate.url = System.Configuration.ConfigurationManager.AppSettings("UpdateUrl")
        myWebUpdate.updatefile = "update.txt"
        myWebUpdate.setupfilename = "gng1_setup.zip"
        myWebUpdate.appname = "gng1"
        myWebUpdate.appdescription = "GnG1 Models"
        myWebUpdate.appmajor = My.Application.Info.Version.Major
        myWebUpdate.appminor = My.Application.Info.Version.Minor
        myWebUpdate.appbuild = My.Application.Info.Version.Build
        myWebUpdate.apprevision = My.Application.Info.Version.Revision
        ' With the download, save and install flags all off, only the True or False result of
        ' CheckUpdate is used here, and it is shown as a message pointing to About/Update.
        myWebUpdate.downloadit = False
        myWebUpdate.savedownloadedfile = False
        myWebUpdate.installit = False
        myWebUpdate.runfilename = "gng1_setup.exe"
        If myWebUpdate.CheckUpdate = True Then
            MessageBox.Show("A newer version is available for download in About/Update", "Update GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub


End Class
