' Stand-in for the maker's CryptoRegLib.clsReg, whose licence server can't be had here. The check
' always refuses: the copy is not registered, no evaluations are left, and no key is accepted.

Public Class clsReg

    Public Property MaxAttempt As Integer
    Public Property ProtectionType As Integer
    Public Property Protectionvalue As String
    Public Property LinkRegistration As String
    Public Property Pathname As String
    Public Property RegAppName As String
    Public Property RegSectionName As String
    Public Property Passwordcode As Integer
    Public Property ApplicationName As String
    Public Property RegisterNow As Boolean

    ''' <summary>
    ''' Answers True when the copy is not registered, with Protectionvalue holding the evaluations
    ''' left; here it is never registered and none are left.
    ''' </summary>
    Public Function CheckReg() As Boolean
        Protectionvalue = ""
        Return True
    End Function

    Public Sub ShowReg()
        MessageBox.Show("This copy of " & ApplicationName & " is not registered and no evaluations are left." & Environment.NewLine &
                        "Registration is not available in this installation: " & LinkRegistration, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Stop)
    End Sub

End Class
