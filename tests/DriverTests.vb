Imports System.IO
Imports System.IO.Compression
Imports Xunit

' The catalogue and the driver zips from the driver server stand-in (stubs/drvserver.py, started by tests/run).
Public Class DriverTests

    ''' <summary>
    ''' The maker is set before the model because picking a maker refills the model list, so the
    ''' model item would not yet be there otherwise.
    ''' </summary>
    Friend Shared Function PickModel(svr As String, maker As String, model As String) As FrmMain
        Dim f = MainFormTests.ShowMain(svr)
        f.cboxMenufacture.SelectedValue = maker
        f.cboxModel.SelectedItem = model
        Return f
    End Function

    <Fact>
    Public Sub CatalogueComesFromTheServer()
        ' Cleared first so the next assertion shows the form left isLocal False once the server
        ' answered.
        Globals.isLocal = False
        Using f = MainFormTests.ShowMain(MainFormTests.Server)
            Assert.False(Globals.isLocal)
            Assert.Equal(MainFormTests.Server, Globals.appFilePath)
            Assert.Equal(3, f.cboxMenufacture.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadUnzipsTheDriverIntoTheTempFolder()
        Dim inf = Path.Combine(Globals.TempPath, "sc480.inf")
        ' 100000 tildes make the stale file longer than the fresh one, so an unzip that wrote over
        ' it without truncating would leave tildes that the last assertion catches.
        File.WriteAllText(inf, New String("~"c, 100000)) ' a longer file from an earlier unzip
        ' Reset so a True afterwards can only come from this download.
        Globals.isExtractOk = False
        ' The form stays open while the dialog runs, since frmDown takes the picked model's driver
        ' through Globals.
        Using f = PickModel(MainFormTests.Server, "Samsung", "Samsung C480 Series"), d As New frmDown
            d.ShowDialog()
        End Using
        Assert.True(Globals.isExtractOk)
        Assert.Contains("""Samsung C480 Series""", File.ReadAllText(inf))
        Assert.DoesNotContain("~", File.ReadAllText(inf))
    End Sub

    <Fact>
    Public Sub FormalInstallStartsTheSetupFromTheTempFolder()
        Dim log = Path.Combine(Globals.TempPath, "setup.log")
        ' Removed so the wait below cannot be met by a log from an earlier run.
        File.Delete(log)
        Using f = PickModel(MainFormTests.Server, "Sindoh", "Sindoh M611")
            f.btnInstall.PerformClick()
        End Using
        ' The setup runs on its own, so the log is polled every 200 ms for up to 30 seconds; if it
        ' never appears, ReadAllLines throws and the test fails.
        Dim waited = Stopwatch.StartNew()
        While Not File.Exists(log) AndAlso waited.Elapsed.TotalSeconds < 30
            Threading.Thread.Sleep(200)
        End While
        Dim lines = File.ReadAllLines(log)
        Assert.Equal(Path.Combine(Globals.TempPath, "setup.exe"), lines(0))
        Assert.Contains("sm611.inf", lines)
    End Sub

    <Fact>
    Public Sub ZipBesideTheProgramIsUnzippedButNoEntryLeavesTheTempFolder()
        Dim zip = Path.Combine(Application.StartupPath, "evil.zip")
        File.Delete(zip)
        ' Three entries: a plain one, one in a subfolder, and one whose ".." climbs out of the
        ' folder it is unzipped into.
        Using z = ZipFile.Open(zip, ZipArchiveMode.Create)
            z.CreateEntry("evil_ok.inf")
            z.CreateEntry("x64/evil_ok.inf")
            z.CreateEntry("../evil_out.inf")
        End Using
        ' Earlier results are cleared so the first two assertions prove this unzip made them.
        File.Delete(Path.Combine(Globals.TempPath, "evil_ok.inf"))
        If Directory.Exists(Path.Combine(Globals.TempPath, "x64")) Then Directory.Delete(Path.Combine(Globals.TempPath, "x64"), True)
        Using f = MainFormTests.ShowMain(MainFormTests.NoServer)
            ' Set after the form opens, so the form's own start-up model pick cannot replace it.
            Globals.DriverPath = "drivers\evil.zip"
            Using d As New frmDown
                d.ShowDialog()
            End Using
        End Using
        Assert.True(File.Exists(Path.Combine(Globals.TempPath, "evil_ok.inf")))
        Assert.True(File.Exists(Path.Combine(Globals.TempPath, "x64", "evil_ok.inf")))
        ' The ".." entry must not land in TempPath's parent.
        Assert.False(File.Exists(Path.Combine(Globals.TempPath, "..", "evil_out.inf")))
    End Sub

    <Fact>
    Public Sub ADamagedUnreadableOrUndownloadableZipFailsTheUnzip()
        Dim damaged = Path.Combine(Application.StartupPath, "damaged.zip")
        File.Delete(damaged)
        Using z = ZipFile.Open(damaged, ZipArchiveMode.Create), w As New StreamWriter(z.CreateEntry("damaged.inf").Open())
            w.Write(String.Join(vbLf, Enumerable.Range(0, 2000)))
        End Using
        Dim bytes = File.ReadAllBytes(damaged)
        ' A zip's local header is 30 bytes plus the 11-byte name "damaged.inf", so the entry's
        ' data starts at offset 41; bytes 40 to 200 spoil the name's end and the start of the
        ' data.
        For i = 40 To 200 : bytes(i) = &HFF : Next
        File.WriteAllBytes(damaged, bytes)
        ' A file that is not a zip at all.
        File.WriteAllText(Path.Combine(Application.StartupPath, "notazip.zip"), "not a zip")
        ' The server keeps this driver in a folder that the program's folder lacks: saving the download fails.
        Dim svr = Path.Combine(Path.GetTempPath(), "subsvr")
        Directory.CreateDirectory(Path.Combine(svr, "drivers"))
        File.WriteAllText(Path.Combine(svr, "drivers", "sub.zip"), "zip")
        ' A file URI with a trailing "/" so DriverPath is joined onto it as a relative path.
        Dim svrUri = New Uri(svr).AbsoluteUri & "/"
        For Each c In {({MainFormTests.NoServer, "damaged.zip"}), ({MainFormTests.NoServer, "notazip.zip"}), ({svrUri, "drivers/sub.zip"})}
            Globals.SvrAddress = c(0)
            Globals.DriverPath = c(1)
            ' Set True so each case shows the failure clears it.
            Globals.isExtractOk = True ' an earlier install went well
            Using d As New frmDown
                d.ShowDialog()
            End Using
            ' c(1) names the failing case in the message.
            Assert.False(Globals.isExtractOk, c(1))
        Next
    End Sub

End Class
