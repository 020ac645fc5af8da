''' <summary>
''' Checks, for the dataset box and the parameters box alike, that a file can be chosen by browsing,
''' replaced by dropping, and edited. The editor must show the dropped file's text, save the edit
''' back to that file, then save again under a name typed into TextBox2. Afterwards the box must
''' show that last name. The shared routine takes the box and its two buttons as selectors, so both
''' facts run the same steps on different controls.
''' </summary>
Public Class FileTests

    ''' <summary>Browse, drop and edit for the box, its browse button and its edit button.</summary>
    Private Shared Sub ChooseDropAndEdit(ByVal box As Func(Of GnG1.MainForm, TextBox), ByVal browse As Func(Of GnG1.MainForm, Button), ByVal edit As Func(Of GnG1.MainForm, Button))
        Dim strFolder As String = UI.NewFolder()
        Dim strFirst As String = Path.Combine(strFolder, "first.xml")
        Dim strSecond As String = Path.Combine(strFolder, "second.xml")
        File.WriteAllText(strFirst, "one")
        File.WriteAllText(strSecond, "two")
        Dim strThird As String = Path.Combine(strFolder, "third.xml")
        Dim strShown As String = Nothing
        UI.Run(Sub()
                   ' The single answer is the path the browse button must put in the box.
                   Using form As GnG1.MainForm = UI.OpenMainForm(), user As New User(strFirst)
                       browse(form).PerformClick()
                       Assert.Equal(strFirst, box(form).Text)
                       UI.Drop(box(form), strSecond)
                       Assert.Equal(strSecond, box(form).Text)
                       UI.When(Function() Application.OpenForms.OfType(Of GnG1.frmEditor).Any(),
                               Sub()
                                   Dim editor As GnG1.frmEditor = Application.OpenForms.OfType(Of GnG1.frmEditor).Last()
                                   strShown = editor.TextBox1.Text
                                   editor.TextBox1.Text = "two, edited"
                                   ' The first save writes to the file the editor was opened on,
                                   ' second.xml.
                                   editor.KryptonButton1.PerformClick()
                                   ' Changing TextBox2 before the second save sends the same text
                                   ' to third.xml.
                                   editor.TextBox2.Text = strThird
                                   editor.KryptonButton1.PerformClick()
                                   editor.Close()
                               End Sub)
                       edit(form).PerformClick()
                       Assert.Equal("two", strShown)
                       Assert.Equal("two, edited", File.ReadAllText(strSecond))
                       Assert.Equal("two, edited", File.ReadAllText(strThird))
                       ' Once the editor is closed, the box follows the name last saved to, not
                       ' the one dropped.
                       Assert.Equal(strThird, box(form).Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DatasetFile_IsBrowsedDroppedAndEdited()
        ChooseDropAndEdit(Function(f) f.KryptonTextBox1, Function(f) f.KryptonButton7, Function(f) f.KryptonButton8)
    End Sub

    <Fact>
    Public Sub ParametersFile_IsBrowsedDroppedAndEdited()
        ChooseDropAndEdit(Function(f) f.KryptonTextBox2, Function(f) f.KryptonButton12, Function(f) f.KryptonButton9)
    End Sub

End Class
