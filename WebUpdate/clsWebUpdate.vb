Imports System.Net
Imports System.IO
Imports C1.C1Zip

Public Class clsWebUpdate

    Private _blnError As Boolean = False
    Private _strErrorMsg As String = String.Empty
    ''' <summary>
    ''' _url is joined to _updatefile and _setupfilename by plain string concatenation, so it must
    ''' already end with the separator the server path needs.
    ''' </summary>
    Private _url As String = String.Empty
    Private _updatefile As String = String.Empty
    Private _setupfilename As String = String.Empty
    Private _appname As String = String.Empty
    Private _appdescription As String = String.Empty
    ''' <summary>
    ''' The installed version that the caller sets. CheckUpdate compares it part by part with the
    ''' version read from the update list, and DownloadUpdate_Progress shows it on the form.
    ''' </summary>
    Private _appmajor As Int32 = 0
    Private _appminor As Int32 = 0
    Private _appbuild As Int32 = 0
    Private _apprevision As Int32 = 0
    Private _downloadedfile As String = String.Empty
    ''' <summary>
    ''' These options chain the steps. _downloadit makes CheckUpdate start DownloadUpdate_Progress,
    ''' _installit makes that call InstallUpdate, and _savedownloadedfile moves the finished
    ''' download to the desktop.
    ''' </summary>
    Private _downloadit As Boolean = False
    Private _installit As Boolean = False
    Private _savedownloadedfile As Boolean = False
    Private _runfilename As String = String.Empty
    ''' <summary>
    ''' CheckUpdate fills these from the update list, and they keep their last values on the
    ''' instance. DownloadUpdate_Progress builds its label and file name from them and InstallUpdate
    ''' checks against webapphash, so CheckUpdate has to run first.
    ''' </summary>
    Private webappmajor As Int32 = 0
    Private webappminor As Int32 = 0
    Private webappbuild As Int32 = 0
    Private webapprevision As Int32 = 0
    Private webapphash As String = String.Empty
    ''' <summary>
    ''' The path of the last download. InstallUpdate extracts into this file's folder.
    ''' </summary>
    Private tempfilename As String = String.Empty

    Public Property blnError() As Boolean
        Get
            Return _blnError
        End Get
        Set(ByVal Value As Boolean)
            _blnError = Value
        End Set
    End Property
    Public Property strErrorMsg() As String
        Get
            Return _strErrorMsg
        End Get
        Set(ByVal Value As String)
            _strErrorMsg = Value
        End Set
    End Property
    Public Property url() As String
        Get
            Return _url
        End Get
        Set(ByVal Value As String)
            _url = Value
        End Set
    End Property
    Public Property updatefile() As String
        Get
            Return _updatefile
        End Get
        Set(ByVal Value As String)
            _updatefile = Value
        End Set
    End Property
    Public Property setupfilename() As String
        Get
            Return _setupfilename
        End Get
        Set(ByVal Value As String)
            _setupfilename = Value
        End Set
    End Property
    Public Property runfilename() As String
        Get
            Return _runfilename
        End Get
        Set(ByVal Value As String)
            _runfilename = Value
        End Set
    End Property
    Public Property appname() As String
        Get
            Return _appname
        End Get
        Set(ByVal Value As String)
            _appname = Value
        End Set
    End Property
    Public Property appdescription() As String
        Get
            Return _appdescription
        End Get
        Set(ByVal Value As String)
            _appdescription = Value
        End Set
    End Property
    Public Property appmajor() As Int32
        Get
            Return _appmajor
        End Get
        Set(ByVal Value As Int32)
            _appmajor = Value
        End Set
    End Property
    Public Property appminor() As Int32
        Get
            Return _appminor
        End Get
        Set(ByVal Value As Int32)
            _appminor = Value
        End Set
    End Property
    Public Property appbuild() As Int32
        Get
            Return _appbuild
        End Get
        Set(ByVal Value As Int32)
            _appbuild = Value
        End Set
    End Property
    Public Property apprevision() As Int32
        Get
            Return _apprevision
        End Get
        Set(ByVal Value As Int32)
            _apprevision = Value
        End Set
    End Property
    Public Property downloadedfile() As String
        Get
            Return _downloadedfile
        End Get
        Set(ByVal Value As String)
            _downloadedfile = Value
        End Set
    End Property
    Public Property installit() As Boolean
        Get
            Return _installit
        End Get
        Set(ByVal Value As Boolean)
            _installit = Value
        End Set
    End Property
    Public Property downloadit() As Boolean
        Get
            Return _downloadit
        End Get
        Set(ByVal Value As Boolean)
            _downloadit = Value
        End Set
    End Property
    Public Property savedownloadedfile() As Boolean
        Get
            Return _savedownloadedfile
        End Get
        Set(ByVal Value As Boolean)
            _savedownloadedfile = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the update list at _url &amp; _updatefile as entries split by ";", each
    ''' "name,version[,hash]" with up to four dot-separated version parts. It takes the first entry
    ''' whose name matches _appname, ignoring case and surrounding whitespace, and returns True if
    ''' that version is newer. Any exception returns False and records the error. When an update is
    ''' found and _downloadit is set, it also runs DownloadUpdate_Progress, but that result is not
    ''' returned.
    ''' </summary>
    Public Function CheckUpdate() As Boolean

        Dim updateFound As Boolean = False

        Try

            Dim i As Int32

            Dim webdata As String
            ' Both the reader and the web client are disposed by Using, and the whole list is held
            ' in memory as one string.
            Using webclient As WebClient = New WebClient(), webreader As StreamReader = New StreamReader(webclient.OpenRead(_url & _updatefile))
                webdata = webreader.ReadToEnd()
            End Using

            ' An empty list returns False without marking an error.
            If webdata = "" Then
                Return updateFound
            End If

            ' Find app and Version string
            Dim arrupdates() As String = Split(webdata, ";")

            For i = 0 To arrupdates.GetUpperBound(0)

                ' With no _appname set, the loop ends at once, so nothing can match and the result
                ' is False.
                If _appname = "" Then
                    Exit For
                End If

                Dim arrupdatedetails() As String = Split(arrupdates(i), ",")

                ' Compare _appname with update name
                If arrupdatedetails(0).ToLower.Trim = _appname.ToLower.Trim Then

                    ' Application _appname found, get version and check

                    Dim arrVersion() As String
                    arrVersion = Split(arrupdatedetails(1), ".")

                    ' UBound + 1 is the number of version parts. A missing or empty part leaves
                    ' that field at its previous value, which starts at 0.
                    If UBound(arrVersion) + 1 >= 1 Then
                        If arrVersion(0) <> "" Then
                            webappmajor = Convert.ToInt32(arrVersion(0))
                        End If
                    End If
                    If UBound(arrVersion) + 1 >= 2 Then
                        If arrVersion(1) <> "" Then
                            webappminor = Convert.ToInt32(arrVersion(1))
                        End If
                    End If

                    If UBound(arrVersion) + 1 >= 3 Then
                        If arrVersion(2) <> "" Then
                            webappbuild = Convert.ToInt32(arrVersion(2))
                        End If
                    End If

                    If UBound(arrVersion) + 1 >= 4 Then
                        If arrVersion(3) <> "" Then
                            webapprevision = Convert.ToInt32(arrVersion(3))
                        End If
                    End If

                    ' The third field is the SHA-256 of the setup file, checked before it is run
                    If UBound(arrupdatedetails) + 1 >= 3 Then
                        ' Trimming drops trailing spaces or line breaks, so they cannot spoil the
                        ' hash comparison in InstallUpdate.
                        webapphash = arrupdatedetails(2).Trim
                    End If

                    If webappmajor > _appmajor Then
                        updateFound = True
                        Exit For
                    ElseIf webappmajor = _appmajor And webappminor > _appminor Then
                        updateFound = True
                    ElseIf webappmajor = _appmajor And webappminor = _appminor And webappbuild > _appbuild Then
                        updateFound = True
                    ElseIf webappmajor = _appmajor And webappminor = _appminor And webappbuild = _appbuild And webapprevision > _apprevision Then
                        updateFound = True
                    End If

                    ' Only the first entry that matches is considered, whether or not it is newer.
                    Exit For

                End If

            Next i

        Catch ex As Exception
            ' Each public method records failures the same way. It sets _blnError and appends the
            ' message on a new line, and only the property setters clear these.
            updateFound = False
            _blnError = True
            If _strErrorMsg.Length > 0 Then
                _strErrorMsg &= Environment.NewLine & ex.Message
            Else
                _strErrorMsg = ex.Message
            End If
        End Try

        ' Check options
        If updateFound = True And _downloadit = True And _blnError = False Then
            DownloadUpdate_Progress()
        End If

        Return updateFound

    End Function

    ''' <summary>
    ''' Downloads the setup file to a temporary path with no progress form, then sets
    ''' _downloadedfile. It neither installs nor names the file by version. It returns True only if
    ''' the download finished without an exception.
    ''' </summary>
    Public Function DownloadUpdate() As Boolean

        Dim installfile As Boolean = False

        Try

            Dim webclient As WebClient = New WebClient()
            ' GetTempFileName creates an empty file only so that a unique path exists; the file is
            ' deleted at once and the name is reused.
            tempfilename = My.Computer.FileSystem.GetTempFileName()
            File.Delete(tempfilename)
            tempfilename = Path.GetFullPath(tempfilename) & "autoupdate.exe"
            webclient.DownloadFile(_url & _setupfilename, tempfilename)
            _downloadedfile = tempfilename
            installfile = True

        Catch ex As Exception
            installfile = False
            _blnError = True
            If _strErrorMsg.Length > 0 Then
                _strErrorMsg &= Environment.NewLine & ex.Message
            Else
                _strErrorMsg = ex.Message
            End If
        End Try

        Return installfile

    End Function

    ''' <summary>
    ''' Shows frmWebUpdate and streams _url &amp; _setupfilename to disk in 1024-byte reads,
    ''' updating the bar and label and checking for cancel after each read. It then either moves the
    ''' file to the desktop or leaves it in the temp folder, and runs InstallUpdate when _installit
    ''' is set. It returns True once downloaded, or the install result if installing. The form is
    ''' closed on every path.
    ''' </summary>
    Public Function DownloadUpdate_Progress() As Boolean

        Dim buffer As Byte() = New Byte(1024) {}
        Dim bytesRead As Int32
        Dim totalBytesRead As Int32
        Dim codeuptodate As Boolean = False
        Dim frmWebUdt As New frmWebUpdate
        Dim wrtUdtFile As FileStream = Nothing
        Dim response As WebResponse = Nothing
        Dim rs As Stream = Nothing

        ' Set labels in Progress Form
        frmWebUdt.Label1.Text = _appdescription
        ' The label's existing text is used as a composite format string and receives the four
        ' version parts as {0} to {3}.
        frmWebUdt.Label2.Text = String.Format(frmWebUdt.Label2.Text, _appmajor.ToString, _appminor.ToString, _appbuild.ToString, _apprevision.ToString)
        frmWebUdt.Label3.Text = String.Format(frmWebUdt.Label3.Text, webappmajor.ToString, webappminor.ToString, webappbuild.ToString, webapprevision.ToString)

        ' Show and Refresh paint the form before the blocking GetResponse, because no messages are
        ' pumped until DoEvents in the loop.
        frmWebUdt.Show()
        frmWebUdt.Refresh()

        Try

            tempfilename = My.Computer.FileSystem.GetTempFileName
            File.Delete(tempfilename)
            ' Only the folder of the temporary file is used: the download takes the setup's name
            tempfilename = System.IO.Path.GetDirectoryName(tempfilename) & "\" & System.IO.Path.GetFileNameWithoutExtension(_setupfilename) & "_" & webappmajor.ToString & "-" & webappminor.ToString & "-" & webappbuild.ToString & "-" & webapprevision.ToString & System.IO.Path.GetExtension(_setupfilename)

            ' FileMode.Create overwrites an earlier download of the same version.
            wrtUdtFile = New FileStream(tempfilename, FileMode.Create, FileAccess.Write)
            Dim request As WebRequest = System.Net.WebRequest.Create(_url & _setupfilename)
            response = request.GetResponse()

            ' ContentLength is -1 when the server sends no size, which turns the bar into a
            ' marquee.
            FileDownloadSizeObtained(response.ContentLength, frmWebUdt)

            rs = response.GetResponseStream()

            Do
                ' Read returns 0 at the end of the stream. That last pass writes nothing, updates
                ' progress once more and ends the loop. The buffer has 1025 bytes, but at most
                ' 1024 are used per read.
                bytesRead = rs.Read(buffer, 0, 1024)
                wrtUdtFile.Write(buffer, 0, bytesRead)
                totalBytesRead += bytesRead
                ' When more bytes arrive than were announced, the shown amount is held at
                ' ContentLength so that ProgressBar.Value cannot pass Maximum. With ContentLength
                ' -1 the first test fails and the running total is shown.
                If response.ContentLength >= 0 And response.ContentLength < totalBytesRead Then
                    AmountDownloadedChanged(response.ContentLength, frmWebUdt)
                Else
                    AmountDownloadedChanged(totalBytesRead, frmWebUdt)
                End If

                ' Check to see if user cancelled download
                If frmWebUdt.KryptonButton1.Text = "Canceling..." Then

                    ' User cancelled download - just leave and ignore rest of method
                    Throw (New ArgumentException("User cancelled download."))

                End If

                ' DoEvents lets the form repaint and handle the cancel click between reads,
                ' because the download runs on the UI thread.
                System.Windows.Forms.Application.DoEvents()

            Loop While bytesRead <> 0
            FileDownloadComplete(frmWebUdt)

            ' The file stream must be closed before File.Move, which cannot move a file that is
            ' still open.
            rs.Close()
            rs = Nothing
            response.Close()
            response = Nothing
            wrtUdtFile.Close()
            wrtUdtFile = Nothing
            codeuptodate = True

            ' A file of the same name already on the desktop is replaced.
            If _savedownloadedfile = True Then
                _downloadedfile = My.Computer.FileSystem.SpecialDirectories.Desktop & "\" & Path.GetFileName(tempfilename)
                If File.Exists(_downloadedfile) Then
                    File.Delete(_downloadedfile)
                End If
                File.Move(tempfilename, _downloadedfile)
            Else
                _downloadedfile = tempfilename
            End If

            ' Check options
            If _installit = True Then
                ' Progress text is set and repainted before InstallUpdate, which blocks while it
                ' hashes, extracts and starts the setup.
                frmWebUdt.KryptonLabel2.Text = "Extracting and installing..."
                frmWebUdt.KryptonLabel2.Refresh()
                frmWebUdt.Refresh()
                codeuptodate = InstallUpdate()
            End If

        Catch ex As Exception

            ' This catch also runs when the move to the desktop fails. By then wrtUdtFile is
            ' Nothing, so the completed file is not deleted.
            If Not rs Is Nothing Then rs.Close()
            If Not response Is Nothing Then response.Close()

            ' A download that did not finish is not kept
            If Not wrtUdtFile Is Nothing Then
                wrtUdtFile.Close()
                wrtUdtFile = Nothing
                File.Delete(tempfilename)
            End If

            ' Closing the form here and setting it to Nothing keeps the Finally block from closing
            ' it again.
            If Not frmWebUdt Is Nothing Then
                frmWebUdt.Close()
                frmWebUdt = Nothing
            End If


            codeuptodate = False
            _blnError = True
            If _strErrorMsg.Length > 0 Then
                _strErrorMsg &= Environment.NewLine & ex.Message
            Else
                _strErrorMsg = ex.Message
            End If
        Finally
            ' This is where the form is closed on the success path.
            If Not frmWebUdt Is Nothing Then
                frmWebUdt.Close()
                frmWebUdt = Nothing
            End If
        End Try

        Return codeuptodate

    End Function

    ''' <summary>
    ''' Hashes _downloadedfile with SHA-256 and requires it to equal webapphash from CheckUpdate. It
    ''' then extracts the archive into tempfilename's folder and starts the extracted file. It
    ''' returns True only if that file exists and Process.Start does not throw. A hash mismatch
    ''' throws InvalidDataException and is recorded like any other error.
    ''' </summary>
    Public Function InstallUpdate() As Boolean

        Dim result As Boolean = False
        Dim exefilename As String = ""

        Try

            Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create(), fs As FileStream = File.OpenRead(_downloadedfile)
                ' BitConverter gives "AB-CD-…". Removing the dashes leaves 64 hex characters,
                ' compared ignoring case so a lower-case hash in the list also matches.
                If Not String.Equals(BitConverter.ToString(sha.ComputeHash(fs)).Replace("-", ""), webapphash, StringComparison.OrdinalIgnoreCase) Then
                    Throw New InvalidDataException("The downloaded file does not match the update list.")
                End If
            End Using

            ' ExtractArchive returns "" when nothing matched or extraction failed. File.Exists
            ' then gives False, so the result is False.
            exefilename = ExtractArchive(_downloadedfile, Path.GetDirectoryName(tempfilename))

            If File.Exists(exefilename) = True Then
                Process.Start(exefilename)
                result = True
            End If

        Catch ex As Exception
            result = False
            _blnError = True
            If _strErrorMsg.Length > 0 Then
                _strErrorMsg &= Environment.NewLine & ex.Message
            Else
                _strErrorMsg = ex.Message
            End If
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Opens the zip file and extracts each entry whose name contains runfilename, or "setup" when
    ''' runfilename is empty, ignoring case and outer spaces. Entries with a compressed size of 0
    ''' are skipped. If several entries match, each is extracted and the path of the last one is
    ''' returned. On an exception it returns "" and records the error.
    ''' </summary>
    Public Function ExtractArchive(ByVal zipFilename As String, ByVal ExtractDir As String) As String

        Dim installname As String = ""

        Try

            Dim zf As C1ZipFile = New C1ZipFile
            zf.Open(zipFilename)

            For Each ze As C1ZipEntry In zf.Entries

                If ze.SizeCompressed > 0 Then

                    If Not runfilename = String.Empty Then
                        ' Checking Exe name of file to run
                        If ze.FileName.ToLower.Trim.Contains(runfilename.ToLower.Trim) = True Then
                            If Not IO.Directory.Exists(ExtractDir) Then
                                IO.Directory.CreateDirectory(ExtractDir)
                            End If
                            ' The entry name can hold folder parts; it is joined to ExtractDir
                            ' with a backslash.
                            installname = ExtractDir & "\" & ze.FileName
                            zf.Entries.Extract(ze.FileName, installname)
                        End If
                    Else
                        If ze.FileName.ToLower.Trim.Contains("setup") Then
                            If Not IO.Directory.Exists(ExtractDir) Then
                                IO.Directory.CreateDirectory(ExtractDir)
                            End If
                            installname = ExtractDir & "\" & ze.FileName
                            zf.Entries.Extract(ze.FileName, installname)
                        End If
                    End If

                End If

            Next
            zf.Close()

        Catch ex As Exception
            installname = ""
            _blnError = True
            If _strErrorMsg.Length > 0 Then
                _strErrorMsg &= Environment.NewLine & ex.Message
            Else
                _strErrorMsg = ex.Message
            End If
        End Try

        Return installname

    End Function

    '' Download function methods
    Private Sub FileDownloadSizeObtained(ByVal iFileSize As Long, ByRef frm As frmWebUpdate)
        ' A size above Int32.MaxValue makes Convert.ToInt32 throw, which ends the download through
        ' the caller's catch.
        frm.ProgressBar1.Value = 0
        ' A server that sends no size gives -1: the bar then runs as a marquee
        If iFileSize < 0 Then frm.ProgressBar1.Style = ProgressBarStyle.Marquee Else frm.ProgressBar1.Maximum = Convert.ToInt32(iFileSize)
        frm.ProgressBar1.Refresh()
        frm.Refresh()
    End Sub

    Private Sub AmountDownloadedChanged(ByVal iNewProgress As Long, ByVal frm As frmWebUpdate)
        ' In marquee mode only the label changes, because the bar has no value to set.
        If frm.ProgressBar1.Style = ProgressBarStyle.Marquee Then
            frm.KryptonLabel2.Text = FormatFileSize(iNewProgress) & " downloaded"
        Else
            frm.ProgressBar1.Value = Convert.ToInt32(iNewProgress)
            frm.ProgressBar1.Refresh()
            frm.KryptonLabel2.Text = FormatFileSize(iNewProgress) & " of " & FormatFileSize(frm.ProgressBar1.Maximum) & " downloaded"
        End If
        frm.KryptonLabel2.Refresh()
        frm.Refresh()
    End Sub

    Private Sub FileDownloadComplete(ByVal frm As frmWebUpdate)
        ' In marquee mode Maximum was never set from the size, so the bar's default maximum is
        ' used.
        frm.ProgressBar1.Value = frm.ProgressBar1.Maximum
        frm.ProgressBar1.Refresh()
        frm.KryptonLabel2.Text = "File downloaded successfully"
        frm.KryptonLabel2.Refresh()
        frm.Refresh()
    End Sub

    ''' <summary>
    ''' VB's "/" divides as Double, and "N" gives two decimals in the current culture. For example,
    ''' 1536 bytes gives "1.50 Kb" and 5,000,000 bytes (4882.8 KB) gives "4.77 Mb". Between 1000 KB
    ''' and 1024 KB, megabytes are shown, so 1,030,000 bytes gives "0.98 Mb". At 10,000,000 KB or
    ''' more, the raw byte count is returned.
    ''' </summary>
    Public Function FormatFileSize(ByVal Size As Long) As String

        Try
            Dim KB As Long = 1024

            Dim MB As Long = KB * KB

            If Size < KB Then
                Return (Size.ToString("D") & " bytes")
            ElseIf (Size / KB) < 1000 Then
                Return (((Size / KB).ToString("N")) & " Kb")
            ElseIf (Size / KB) < 1000000 Then
                Return (((Size / MB).ToString("N")) & " Mb")
            ElseIf (Size / KB) < 10000000 Then
                Return (((Size / MB / KB).ToString("N")) & " Gb")
            End If

        Catch ex As Exception
            Return Size.ToString
        End Try

        Return Size.ToString

    End Function

End Class
