Imports System.IO.Compression
Imports WebUpdate

Public Class UpdateTests

    ''' <summary>An updater for version 1.2.3.4 of gng1, reading a served folder that holds update.txt.</summary>
    Private Shared Function NewUpdater(ByVal strUpdate As String) As clsWebUpdate
        UI.StartServer()
        ' Only the new folder's name is used, as a subfolder of ServerRoot; the temp folder itself
        ' stays empty.
        Dim strFolder As String = Path.GetFileName(UI.NewFolder())
        Directory.CreateDirectory(Path.Combine(UI.ServerRoot, strFolder))
        File.WriteAllText(Path.Combine(UI.ServerRoot, strFolder, "update.txt"), strUpdate)
        Return New clsWebUpdate With {.url = UI.ServerUrl & strFolder & "/", .updatefile = "update.txt", .setupfilename = "gng1_setup.zip", .appname = "gng1",
                                      .appdescription = "GnG1 Models", .appmajor = 1, .appminor = 2, .appbuild = 3, .apprevision = 4, .runfilename = "gng1_setup.exe"}
    End Function

    ''' <summary>Serves a setup zip beside the updater's update.txt and answers its local path.</summary>
    Private Shared Function ServeZip(ByVal updater As clsWebUpdate, ByVal ParamArray strEntries() As String) As String
        Dim strZip As String = Path.Combine(UI.ServerRoot, updater.url.Split("/"c)(3), "gng1_setup.zip")
        Using archive As ZipArchive = ZipFile.Open(strZip, ZipArchiveMode.Create)
            For Each strEntry As String In strEntries
                Using writer As New StreamWriter(archive.CreateEntry(strEntry).Open())
                    ' Each entry holds its own name, so a later read shows which entry was
                    ' extracted.
                    writer.Write("content of " & strEntry)
                End Using
            Next
        End Using
        Return strZip
    End Function

    <Fact>
    Public Sub CheckUpdate_ComparesEachVersionPartAndTheName()
        ' Each key is an update list and each value is the expected CheckUpdate result against
        ' 1.2.3.4. Any higher part gives True, while an equal or lower version gives False. The
        ' "other" case expects a later entry named "GnG1 " to match gng1, and an empty list gives
        ' False.
        Dim cases As New Dictionary(Of String, Boolean) From {
            {"gng1,2.0.0.0;", True}, {"gng1,1.3.0.0;", True}, {"gng1,1.2.4.0;", True}, {"gng1,1.2.3.5;", True},
            {"gng1,1.2.3.4;", False}, {"gng1,0.9.9.9;", False}, {"gng1,1.1.9.9;", False}, {"gng1,1.2.2.9;", False},
            {"other,9.0.0.0;GnG1 ,1.2.3.5;", True}, {"other,9.0.0.0;", False}, {"", False}}
        For Each item As KeyValuePair(Of String, Boolean) In cases
            Dim updater As clsWebUpdate = NewUpdater(item.Key)
            Assert.True(item.Value = updater.CheckUpdate(), item.Key)
            Assert.False(updater.blnError, item.Key)
        Next
    End Sub

    <Fact>
    Public Sub CheckUpdate_ReportsAnUnreachableServer()
        ' No server is expected to answer on port 9, so the check must fail with blnError set and
        ' a message.
        Dim updater As New clsWebUpdate With {.url = "http://127.0.0.1:9/", .updatefile = "update.txt", .appname = "gng1"}
        Assert.False(updater.CheckUpdate())
        Assert.True(updater.blnError)
        Assert.NotEmpty(updater.strErrorMsg)
    End Sub

    <Fact>
    Public Sub Download_SavesTheVersionedZipAndExtractsTheSetup()
        Dim updater As clsWebUpdate = NewUpdater("gng1,1.2.3.5;")
        Dim strZip As String = ServeZip(updater, "readme.txt", "gng1_setup.exe")
        UI.Run(Sub()
                   Assert.True(updater.CheckUpdate())
                   Assert.True(updater.DownloadUpdate_Progress(), updater.strErrorMsg)
               End Sub)
        Assert.Equal("gng1_setup_1-2-3-5.zip", Path.GetFileName(updater.downloadedfile))
        Assert.Equal(File.ReadAllBytes(strZip), File.ReadAllBytes(updater.downloadedfile))
        Dim strTarget As String = UI.NewFolder()
        ' Only runfilename is extracted, and the returned path joins the target folder and that
        ' name with a backslash.
        Assert.Equal(strTarget & "\gng1_setup.exe", updater.ExtractArchive(updater.downloadedfile, strTarget))
        Assert.Equal("content of gng1_setup.exe", File.ReadAllText(Path.Combine(strTarget, "gng1_setup.exe")))
        Assert.False(File.Exists(Path.Combine(strTarget, "readme.txt")))
        ' With runfilename empty, extraction is still expected to give gng1_setup.exe and to leave
        ' readme.txt behind.
        updater.runfilename = ""
        File.Delete(Path.Combine(strTarget, "gng1_setup.exe"))
        Assert.Equal(strTarget & "\gng1_setup.exe", updater.ExtractArchive(updater.downloadedfile, strTarget))
        Assert.False(File.Exists(Path.Combine(strTarget, "readme.txt")))
    End Sub

    <Fact>
    Public Sub Download_TakesAServerThatSendsNoSize()
        Dim updater As clsWebUpdate = NewUpdater("gng1,1.2.3.5;")
        Dim bytes As Byte() = File.ReadAllBytes(ServeZip(updater, "gng1_setup.exe"))
        Using listener As New Net.HttpListener()
            listener.Prefixes.Add("http://127.0.0.1:18766/")
            listener.Start()
            ' The listener answers a single request and sends the zip chunked, with no length, so
            ' the download has to read until the stream ends.
            listener.BeginGetContext(Sub(result)
                                         Dim response As Net.HttpListenerResponse = listener.EndGetContext(result).Response
                                         response.SendChunked = True
                                         response.OutputStream.Write(bytes, 0, bytes.Length)
                                         response.Close()
                                     End Sub, Nothing)
            updater.url = "http://127.0.0.1:18766/"
            UI.Run(Sub() Assert.True(updater.DownloadUpdate_Progress(), updater.strErrorMsg))
        End Using
        Assert.Equal(bytes, File.ReadAllBytes(updater.downloadedfile))
    End Sub

    <Fact>
    Public Sub Install_RunsOnlyASetupThatMatchesTheUpdateList()
        Dim updater As clsWebUpdate = NewUpdater("gng1,1.2.3.5," & New String("0"c, 64) & ";")
        ServeZip(updater, "gng1_setup.exe")
        ' With installit set, a mismatch makes DownloadUpdate_Progress return False instead of
        ' running the setup.
        updater.installit = True
        UI.Run(Sub()
                   Assert.True(updater.CheckUpdate())
                   Assert.False(updater.DownloadUpdate_Progress())
               End Sub)
        Assert.EndsWith("The downloaded file does not match the update list.", updater.strErrorMsg)
    End Sub

    <Fact>
    Public Sub FormatFileSize_PicksTheUnit()
        Dim updater As New clsWebUpdate
        ' Below 1024 the size stays in bytes; 2048 / 1024 gives "2.00 Kb" with two decimals.
        Assert.Equal("1000 bytes", updater.FormatFileSize(1000))
        Assert.Equal("2.00 Kb", updater.FormatFileSize(2048))
        Assert.Equal("3.00 Mb", updater.FormatFileSize(3 * 1024 * 1024))
        ' 5L keeps the product Long, because 5 * 1024^3 = 5368709120 overflows Integer.
        Assert.Equal("5.00 Gb", updater.FormatFileSize(5L * 1024 * 1024 * 1024))
    End Sub

End Class
