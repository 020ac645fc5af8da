' Saves and restores the form's analysis settings as a small XML project file. Its root element,
' Info, holds one child element per control value. The load handler picks a file through a dialog
' unless AutoOpen is set, then walks the Info children and pushes each recognised value into its
' control. The save handler writes the same controls back under mixed-case element names, which
' the loader matches by upper-casing them. Both handlers keep the current project path in
' strGnG1Filename, so a save after a load can overwrite the loaded file directly, and existing
' dataset and parameter paths also update strWorkDirectory, strFilename and strParmsFilename.
Imports System.IO
Imports System.Xml
Imports ComponentFactory.Krypton.Toolkit
Imports CryptoRegLib
Imports WebUpdate

Partial Public Class MainForm
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Path of the current project file, set by the open or save dialog and read by both handlers;
    ''' while it is Nothing, File.Exists returns False, so the save handler goes straight to its
    ''' dialog.
    ''' </summary>
    Dim strGnG1Filename As String
    ''' <summary>
    ''' When True, the load handler skips the open dialog and loads whatever path strGnG1Filename
    ''' already holds.
    ''' </summary>
    Dim AutoOpen As Boolean

    ''' <summary>
    ''' Controls whose values round-trip through the project file; each is paired with one element
    ''' name in both handlers, so a new setting has to be added to the load Select Case and to the
    ''' save list alike.
    ''' </summary>
    Friend WithEvents KryptonCheckBox3 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonRadioButton3 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonRadioButton2 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonRadioButton1 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonRadioButton4 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonRadioButton5 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonRadioButton6 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonRadioButton7 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonRadioButton8 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonRadioButton9 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonRadioButton10 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonTextBox3 As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents KryptonTextBox6 As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents KryptonTextBox5 As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents KryptonTextBox4 As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents KryptonNumericUpDown2 As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    Friend WithEvents KryptonCheckBox15 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonCheckBox14 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonCheckBox8 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    ''' <summary>
    ''' Dialogs reused by the load and save handlers; their FileName and InitialDirectory are reset
    ''' on every use.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog


    ''' <summary>
    ''' Loads a project file into the controls, element by element in file order, so a failure
    ''' partway leaves earlier elements applied and later ones unread.
    ''' </summary>
    Private Sub KryptonButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KryptonButton2.Click

        Dim myXMLDoc As XmlDocument
        Dim myXMLnode As XmlNode
        Dim myXMLsubNode As XmlNode
        Dim strMessage As String

        If Not AutoOpen Then

            With OpenFileDialog1
                ' Cleared so the dialog does not preselect the previous pick.
                .FileName = ""
                ' Starts in the last dataset's folder when one is known, otherwise in My
                ' Documents.
                If strWorkDirectory <> "" Then
                    .InitialDirectory = strWorkDirectory
                Else
                    .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                End If
                .Filter = "GnG1 files (*.GnG1)|*.GnG1|All files (*.*)|*.*"
                .CheckFileExists = True

                ' Cancel leaves strGnG1Filename and every control untouched.
                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then

                    Exit Sub

                End If
            End With

            strGnG1Filename = OpenFileDialog1.FileName

        End If

        ' The title is set before parsing, so it shows the new name even if loading then fails;
        ' run1.GnG1 contributes "run1" after the Major.Minor version.
        Me.Text = "GnG1 " & String.Format("{0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor) & " - " & Path.GetFileNameWithoutExtension(strGnG1Filename)

        Try

            myXMLDoc = New XmlDocument
            ' Load throws on a missing file or malformed XML; the Catch below reports it and the
            ' controls keep their current values.
            myXMLDoc.Load(strGnG1Filename)

            ' The document's top-level children are the XML declaration and the root element; only
            ' a root named Info (in any case) is read, and settings outside it are ignored.
            For Each myXMLnode In myXMLDoc.ChildNodes()

                If myXMLnode.Name.ToUpper = "INFO" Then

                    For Each myXMLsubNode In myXMLnode.ChildNodes

                        Dim strInnerText As String = myXMLsubNode.InnerText

                        ' Names are compared upper-cased, so Dataset_filename written by the save
                        ' handler matches DATASET_FILENAME; unrecognised element names fall
                        ' through with no effect.
                        Select Case myXMLsubNode.Name.ToUpper
                            Case "DATASET_FILENAME"
                                ' Only an existing file updates the shared fields; a missing one
                                ' is shown in red with a " (NOT FOUND)" suffix while
                                ' strWorkDirectory and strFilename keep their previous values.
                                If File.Exists(strInnerText) Then
                                    Me.KryptonTextBox1.Text = strInnerText
                                    KryptonTextBox1.ForeColor = Color.Black
                                    strWorkDirectory = Path.GetDirectoryName(Me.KryptonTextBox1.Text)
                                    strFilename = Me.KryptonTextBox1.Text
                                Else
                                    KryptonTextBox1.Text = strInnerText & " (NOT FOUND)"
                                    KryptonTextBox1.ForeColor = Color.Red
                                End If

                            Case "PARM_FILENAME"
                                ' Same rule for the parameter file: strParmsFilename changes only
                                ' when the file exists.
                                If File.Exists(strInnerText) Then
                                    Me.KryptonTextBox2.Text = strInnerText
                                    KryptonTextBox2.ForeColor = Color.Black
                                    strParmsFilename = Me.KryptonTextBox2.Text
                                Else
                                    KryptonTextBox2.Text = strInnerText & " (NOT FOUND)"
                                    KryptonTextBox2.ForeColor = Color.Red
                                End If

                            Case "READ_SETUP"
                                ' CBool accepts the "True"/"False" text the save handler writes;
                                ' any other text throws InvalidCastException, which jumps to the
                                ' Catch and skips every element after this one.
                                Me.KryptonCheckBox1.Checked = CBool(strInnerText)

                            Case "CREATE_PARMS"
                                Me.KryptonCheckBox2.Checked = CBool(strInnerText)

                            Case "USE_CMD"
                                Me.KryptonCheckBox3.Checked = CBool(strInnerText)

                            Case "GAUSS_NEWTON"
                                ' Radio values are applied one at a time in file order; a saved
                                ' False only unchecks its own button and does not select another.
                                Me.KryptonRadioButton1.Checked = CBool(strInnerText)

                            Case "PORT"
                                Me.KryptonRadioButton2.Checked = CBool(strInnerText)

                            Case "PLINEAR"
                                Me.KryptonRadioButton3.Checked = CBool(strInnerText)

                            Case "CSV"
                                Me.KryptonRadioButton6.Checked = CBool(strInnerText)

                            Case "CSV2"
                                Me.KryptonRadioButton5.Checked = CBool(strInnerText)

                            Case "TABLE"
                                Me.KryptonRadioButton4.Checked = CBool(strInnerText)

                            Case "PNG"
                                Me.KryptonRadioButton9.Checked = CBool(strInnerText)

                            Case "JPEG"
                                Me.KryptonRadioButton8.Checked = CBool(strInnerText)

                            Case "BMP"
                                Me.KryptonRadioButton7.Checked = CBool(strInnerText)

                            Case "TIFF"
                                Me.KryptonRadioButton10.Checked = CBool(strInnerText)

                            Case "GPHSIZE"
                                ' CDec parses with the current culture, matching ToString on save;
                                ' a value outside the control's Minimum to Maximum range makes the
                                ' Value setter throw, ending the load as above.
                                Me.KryptonNumericUpDown2.Value = CDec(strInnerText)

                            Case "INITIAL_PROFILE"
                                Me.KryptonTextBox3.Text = strInnerText

                            Case "FINAL_PROFILE"
                                Me.KryptonTextBox4.Text = strInnerText

                            Case "EXCLUDE_PROFILE"
                                Me.KryptonTextBox5.Text = strInnerText

                            Case "GNG1_N"
                                Me.KryptonTextBox6.Text = strInnerText

                            Case "RESIDUAL"
                                Me.KryptonCheckBox15.Checked = CBool(strInnerText)

                            Case "SCALE_SSE"
                                Me.KryptonCheckBox8.Checked = CBool(strInnerText)

                            Case "SAVE_RESULTS"
                                Me.KryptonCheckBox14.Checked = CBool(strInnerText)

                            Case "AUTO_AXES"
                                Me.KryptonCheckBox6.Checked = CBool(strInnerText)

                            Case "R_ENGINE"
                                ' Engine and script paths are applied only when the file exists;
                                ' otherwise the combo box keeps its current text and, unlike the
                                ' dataset path, no flag is shown.
                                If File.Exists(strInnerText) Then
                                    Me.KryptonComboBox1.Text = strInnerText
                                End If

                            Case "LOG_UPDATE"
                                Me.KryptonNumericUpDown1.Value = CDec(strInnerText)

                            Case "PLOTS"
                                Me.KryptonCheckBox5.Checked = CBool(strInnerText)

                            Case "R_SCRIPTS"
                                If File.Exists(strInnerText) Then
                                    Me.KryptonComboBox2.Text = strInnerText
                                End If

                            Case "SN1"
                                Me.KryptonTextBox8.Text = strInnerText

                            Case "SN2"
                                Me.KryptonTextBox9.Text = strInnerText

                            Case "SN3"
                                Me.KryptonTextBox10.Text = strInnerText

                            Case "EXCLUDE_PROFILES_CHECKBOX"
                                Me.KryptonCheckBox4.Checked = CBool(strInnerText)

                        End Select
                    Next
                End If
            Next

        Catch ex As Exception
            ' Errors from Load, CBool, CDec or a control setter all end here, after any earlier
            ' elements have already changed their controls.
            strMessage = "The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message
            MessageBox.Show(strMessage, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        myXMLDoc = Nothing

    End Sub

    ''' <summary>
    ''' Writes every round-tripped control into a new XML document and saves it to strGnG1Filename,
    ''' asking for a path first when there is no existing file or the user declines to overwrite it.
    ''' </summary>
    Private Sub KryptonButton5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KryptonButton5.Click

        Dim intResponse As Integer
        ' For an existing file, Yes overwrites it without a dialog, No opens the Save As dialog
        ' and Cancel aborts; intResponse stays 0 when the file is absent, matching none of the
        ' results tested.
        If File.Exists(strGnG1Filename) Then

            intResponse = MessageBox.Show("File '" & strGnG1Filename & "' already exists. Overwrite?", "GnG1 Models", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If intResponse = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The dialog is reached when there is no existing file, including a Nothing path, or when
        ' the user answered No.
        If Not File.Exists(strGnG1Filename) Or intResponse = DialogResult.No Then

            With SaveFileDialog1
                .FileName = ""
                ' Initial folder falls back from the dataset's folder, to the current project's
                ' folder, to the application's own folder.
                If strWorkDirectory <> "" Then
                    .InitialDirectory = strWorkDirectory
                ElseIf File.Exists(strGnG1Filename) Then
                    .InitialDirectory = Path.GetDirectoryName(strGnG1Filename)
                Else
                    .InitialDirectory = My.Application.Info.DirectoryPath
                End If

                .Filter = "GnG1 files (*.GnG1)|*.GnG1|All files (*.*)|*.*"
                ' The dialog itself confirms replacing an existing file chosen there, separately
                ' from the question above.
                .OverwritePrompt = True
                .CheckPathExists = True

                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then

                    Exit Sub

                End If
            End With

            ' The new path is kept even if the Save below fails, so the next save targets it.
            strGnG1Filename = SaveFileDialog1.FileName

            ' This title omits the version number that the load handler includes.
            Me.Text = "GnG1 - " & Path.GetFileNameWithoutExtension(strGnG1Filename)

        End If

        Dim myXMLDoc As New XmlDocument
        Dim myDeclaration As XmlDeclaration
        Dim myRoot As XmlElement
        Dim myNewNode As XmlElement
        Dim strMessage As String

        ' A Nothing encoding and an empty standalone value produce a bare version="1.0"
        ' declaration with neither attribute.
        myDeclaration = myXMLDoc.CreateXmlDeclaration("1.0", Nothing, String.Empty)
        ' A new document has no DocumentElement, so inserting before Nothing appends the
        ' declaration as the first node; the root is then placed after it.
        myXMLDoc.InsertBefore(myDeclaration, myXMLDoc.DocumentElement)
        ' The root name must upper-case to INFO for the load handler to find it.
        myRoot = myXMLDoc.CreateElement("Info")
        myXMLDoc.InsertAfter(myRoot, myDeclaration)

        ' A path flagged on load as not found is saved without the flag.
        myNewNode = myXMLDoc.CreateElement("Dataset_filename")
        myNewNode.InnerText = Me.KryptonTextBox1.Text.Replace(" (NOT FOUND)", "")
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Parm_filename")
        myNewNode.InnerText = Me.KryptonTextBox2.Text.Replace(" (NOT FOUND)", "")
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Read_setup")
        ' Assigning a Boolean to InnerText converts it to "True" or "False", the text CBool reads
        ' back on load.
        myNewNode.InnerText = Me.KryptonCheckBox1.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Create_parms")
        myNewNode.InnerText = Me.KryptonCheckBox2.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Use_CMD")
        myNewNode.InnerText = Me.KryptonCheckBox3.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Gauss_Newton")
        myNewNode.InnerText = Me.KryptonRadioButton1.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Port")
        myNewNode.InnerText = Me.KryptonRadioButton2.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Plinear")
        myNewNode.InnerText = Me.KryptonRadioButton3.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("CSV")
        myNewNode.InnerText = Me.KryptonRadioButton6.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("CSV2")
        myNewNode.InnerText = Me.KryptonRadioButton5.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Table")
        myNewNode.InnerText = Me.KryptonRadioButton4.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("PNG")
        myNewNode.InnerText = Me.KryptonRadioButton9.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("JPEG")
        myNewNode.InnerText = Me.KryptonRadioButton8.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("BMP")
        myNewNode.InnerText = Me.KryptonRadioButton7.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("TIFF")
        myNewNode.InnerText = Me.KryptonRadioButton10.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("GPHSIZE")
        ' Written in the current culture's decimal format, which the load handler's CDec expects.
        myNewNode.InnerText = Me.KryptonNumericUpDown2.Value.ToString
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Initial_profile")
        myNewNode.InnerText = Me.KryptonTextBox3.Text
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Final_profile")
        myNewNode.InnerText = Me.KryptonTextBox4.Text
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Exclude_profile")
        myNewNode.InnerText = Me.KryptonTextBox5.Text
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("GnG1_n")
        myNewNode.InnerText = Me.KryptonTextBox6.Text
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Scale_SSE")
        myNewNode.InnerText = Me.KryptonCheckBox8.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Save_results")
        myNewNode.InnerText = Me.KryptonCheckBox14.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Residual")
        myNewNode.InnerText = Me.KryptonCheckBox15.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Auto_Axes")
        myNewNode.InnerText = Me.KryptonCheckBox6.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("R_engine")
        ' The combo text is saved whether or not the file exists; the load handler reapplies it
        ' only if it does.
        myNewNode.InnerText = Me.KryptonComboBox1.Text
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Log_update")
        myNewNode.InnerText = Me.KryptonNumericUpDown1.Value.ToString
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Plots")
        myNewNode.InnerText = Me.KryptonCheckBox5.Checked
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("R_scripts")
        myNewNode.InnerText = Me.KryptonComboBox2.Text
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("sn1")
        myNewNode.InnerText = Me.KryptonTextBox8.Text
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("sn2")
        myNewNode.InnerText = Me.KryptonTextBox9.Text
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("sn3")
        myNewNode.InnerText = Me.KryptonTextBox10.Text
        myRoot.AppendChild(myNewNode)

        myNewNode = myXMLDoc.CreateElement("Exclude_Profiles_CheckBox")
        myNewNode.InnerText = Me.KryptonCheckBox4.Checked
        myRoot.AppendChild(myNewNode)

        Try

            ' Save replaces any existing file at this path; a failure such as a read-only file is
            ' reported below and leaves strGnG1Filename pointing at the chosen path.
            myXMLDoc.Save(strGnG1Filename)

        Catch ex As Exception
            ' Same message format as the load handler, so users see load and save errors alike.
            strMessage = "The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message
            MessageBox.Show(strMessage, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        myXMLDoc = Nothing
        myDeclaration = Nothing
        myRoot = Nothing
        myNewNode = Nothing

    End Sub

End Class
