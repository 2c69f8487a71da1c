Imports System.IO
Imports System.IO.Compression
Imports Xunit

' The catalogue and the driver zips from the driver server stand-in (stubs/drvserver.py, started by tests/run).
Public Class DriverTests

    Friend Shared Function PickModel(svr As String, maker As String, model As String) As FrmMain
        Dim f = MainFormTests.ShowMain(svr)
        f.cboxMenufacture.SelectedValue = maker
        f.cboxModel.SelectedItem = model
        Return f
    End Function

    <Fact>
    Public Sub CatalogueComesFromTheServer()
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
        File.Delete(inf)
        Globals.isExtractOk = False
        Using f = PickModel(MainFormTests.Server, "Samsung", "Samsung C480 Series"), d As New frmDown
            d.ShowDialog()
        End Using
        Assert.True(Globals.isExtractOk)
        Assert.Contains("""Samsung C480 Series""", File.ReadAllText(inf))
    End Sub

    <Fact>
    Public Sub FormalInstallStartsTheSetupFromTheTempFolder()
        Dim log = Path.Combine(Globals.TempPath, "setup.log")
        File.Delete(log)
        Using f = PickModel(MainFormTests.Server, "Sindoh", "Sindoh M611")
            f.btnInstall.PerformClick()
        End Using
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
        Using z = ZipFile.Open(zip, ZipArchiveMode.Create)
            z.CreateEntry("evil_ok.inf")
            z.CreateEntry("../evil_out.inf")
        End Using
        File.Delete(Path.Combine(Globals.TempPath, "evil_ok.inf"))
        Using f = MainFormTests.ShowMain(MainFormTests.NoServer)
            Globals.DriverPath = "drivers\evil.zip"
            Using d As New frmDown
                d.ShowDialog()
            End Using
        End Using
        Assert.True(File.Exists(Path.Combine(Globals.TempPath, "evil_ok.inf")))
        Assert.False(File.Exists(Path.Combine(Globals.TempPath, "..", "evil_out.inf")))
    End Sub

End Class
