Imports System.IO

Public Class frmEditor

    ''' <summary>
    ''' Shows the text of the file whose path the caller put in TextBox2 before Show.
    ''' </summary>
    Private Sub frmEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TextBox1.Text = File.ReadAllText(TextBox2.Text)
        Catch ex As Exception
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the edited text back to the file named in TextBox2.
    ''' </summary>
    Private Sub KryptonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton1.Click
        Try
            File.WriteAllText(TextBox2.Text, TextBox1.Text)
        Catch ex As Exception
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message, "GnG1 Models", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
