Imports ComponentFactory.Krypton.Toolkit
Imports System.IO

Public Class frmAbout
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Substitutes the About Box Version Information with the Application Version Information
    ''' </summary>
    ''' <param name="sender">Parentform</param>
    ''' <param name="e">Event</param>
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KryptonLabel3.Text = System.String.Format(Me.KryptonLabel3.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)

        Me.KryptonLabel4.Text = My.Application.Info.Copyright
        TextBox1.Text = My.Application.Info.Trademark

    End Sub
    '*************************************************************************************
    '* Sub Name: KryptonButton3_Click                                                    *
    '* Purpose:  This subroutine executes the command for the Website Button             *
    '* Input:    N/A                                                                     *
    '* Output:   N/A                                                                     *
    '*************************************************************************************
    Private Sub KryptonButton3_Click(sender As System.Object, e As System.EventArgs) Handles KryptonButton3.Click
        ' Process.Start hands the address to the shell, which opens it in the default browser; any
        ' failure to launch is caught and reported instead of ending the program.
        Try
            Call Process.Start("https://www.vendor.example/gng1.html")
        Catch ex As Exception
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & _
                            ex.Message, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '*************************************************************************************
    '* Sub Name: KryptonButton1_Click                                                    *
    '* Purpose:  This subroutine executes the command for the SysInfo Button             *
    '* Input:    N/A                                                                     *
    '* Output:   N/A                                                                     *
    '*************************************************************************************
    Private Sub KryptonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton1.Click
        Try
            ' The path is built from the Windows system directory; when the tool is not there, the
            ' click does nothing and shows no message.
            If File.Exists(Environment.SystemDirectory & "\msinfo32.exe") Then
                ' Shell starts the tool in a normal, focused window and returns at once without
                ' waiting for it to exit.
                Call Shell(Environment.SystemDirectory & "\msinfo32.exe", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & _
                            ex.Message, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '*************************************************************************************
    '* Sub Name: KryptonButton4_Click                                                    *
    '* Purpose:  This subroutine executes the command for the Register Button            *
    '* Input:    N/A                                                                     *
    '* Output:   N/A                                                                     *
    '*************************************************************************************
    Private Sub KryptonButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton4.Click
        ' Every property is set before CheckReg is called, so the check sees the limits, the
        ' registration link, the application path and the section name given here.
        Dim clsReg As CryptoRegLib.clsReg = New CryptoRegLib.clsReg
        clsReg.MaxAttempt = 5
        clsReg.ProtectionType = 1
        clsReg.Protectionvalue = "0"
        clsReg.LinkRegistration = "https://www.vendor.example/gng1.html"
        clsReg.Pathname = My.Application.Info.DirectoryPath
        clsReg.RegAppName = "CiaLOT6"
        clsReg.RegSectionName = "Registration"
        ' CInt("0000") is the integer 0.
        clsReg.Passwordcode = CInt("0000")
        clsReg.ApplicationName = "GnG1 Models"
        clsReg.RegisterNow = True
        ' When CheckReg returns False, nothing further happens and no message is shown.
        If clsReg.CheckReg Then
            ' Protectionvalue is read again after CheckReg; an empty value opens the registration
            ' dialog, and anything else is shown as the remaining evaluation allowance.
            If clsReg.Protectionvalue = "" Then
                'register
                clsReg.ShowReg()
            Else
                ' ProtectionType is read after CheckReg and converted with CInt; 1 shows the value
                ' as a count of uses, 2 as days and 3 as an end date, and any other number shows
                ' the failure message.
                Select Case CInt(clsReg.ProtectionType)
                    Case 1
                        'Noreg Anzahl Auswertungen
                        MessageBox.Show("Evaluations left: " & clsReg.Protectionvalue, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 2
                        'Noreg Tage Auswertungen
                        MessageBox.Show("Evaluations days left: " & clsReg.Protectionvalue, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 3
                        'Noreg bis Datum
                        MessageBox.Show("Evaluation until: " & clsReg.Protectionvalue, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Registration failed", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If
        End If
    End Sub
    '*************************************************************************************
    '* Sub Name: KryptonButton2_Click                                                    *
    '* Purpose:  This subroutine executes the command for the Return Button              *
    '* Input:    N/A                                                                     *
    '* Output:   N/A                                                                     *
    '*************************************************************************************
    Private Sub KryptonButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton2.Click
        ' Closing the form ends the dialog and returns control to whatever opened it.
        Me.Close()
    End Sub
    '*************************************************************************************
    '* Sub Name: KryptonButton5_Click                                                    *
    '* Purpose:  This subroutine executes the command for the Update Button              *
    '* Input:    N/A                                                                     *
    '* Output:   N/A                                                                     *
    '*************************************************************************************
    Private Sub KryptonButton5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KryptonButton5.Click
        ' Update check in two stages: ask whether a newer version exists, then download and
        ' install only after the user says Yes.
        Dim blnResult As Boolean
        Dim objUpd As New WebUpdate.clsWebUpdate

        ' The update location comes from the "UpdateUrl" key in the application's configuration
        ' file; AppSettings returns Nothing when that key is missing.
        objUpd.url = System.Configuration.ConfigurationManager.AppSettings("UpdateUrl")
        objUpd.updatefile = "update.txt"
        objUpd.setupfilename = "gng1_setup.zip"
        objUpd.appname = "gng1"
        objUpd.appdescription = "GnG1 Models"
        ' The four parts of the running version are handed to the update object alongside the
        ' application name and description.
        objUpd.appmajor = My.Application.Info.Version.Major
        objUpd.appminor = My.Application.Info.Version.Minor
        objUpd.appbuild = My.Application.Info.Version.Build
        objUpd.apprevision = My.Application.Info.Version.Revision
        objUpd.downloadit = False
        objUpd.savedownloadedfile = True
        objUpd.installit = True
        objUpd.runfilename = "gng1_setup.exe"


        ' The error flag is checked before the result, so a failed check is reported as an error
        ' even if CheckUpdate also returned False.
        blnResult = objUpd.CheckUpdate()
        If objUpd.blnError Then
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & _
                        objUpd.strErrorMsg, "Update GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' False without an error means no newer version was found.
            If blnResult = False Then
                MessageBox.Show("The current version is the latest version", "Update GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If MessageBox.Show("Do you want to download and install the latest version?", "Update GnG1 Models", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    ' The download starts only on Yes; answering No leaves the handler with no
                    ' message.
                    blnResult = objUpd.DownloadUpdate_Progress()
                    If blnResult = False Then
                        ' A False result is split in two: with the error flag set the stored
                        ' message is shown, otherwise a general failure text.
                        If objUpd.blnError Then
                            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & _
                        objUpd.strErrorMsg, "Update GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("The download and installation failed", "Update GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        ' Answering Yes runs the End statement, which stops the whole process at
                        ' once without the normal form closing events; answering No keeps this
                        ' instance running.
                        If MessageBox.Show("The download was successful and the installation will start soon. Do you want to close this instance?", _
                                           "Update GnG1 Models", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                            End
                        End If
                    End If


                End If
            End If
        End If

        ' Releases the local reference to the update object at the end of the handler.
        objUpd = Nothing
    End Sub
End Class
