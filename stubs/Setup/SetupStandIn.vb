' Stand-in for the GnG1 setup program (gng1_setup.exe), which installs the maker's new version.
' It only shows that it was started by the update.

Public Module SetupStandIn

    Public Sub Main()
        MessageBox.Show("This stands in for the GnG1 Models setup: the update was downloaded, extracted and started.", "GnG1 Models Setup", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Module
