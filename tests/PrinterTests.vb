Imports System.IO
Imports Xunit

' Port, simple install and print queue through PrinterTools, on the WMI and setupapi.dll stand-ins.
Public Class PrinterTests

    <Fact>
    Public Sub CreatePortMakesTheTcpIpPort()
        ' The result is a status, then the port name, which is "IP_" plus the address.
        Assert.Equal({"true", "IP_10.20.30.40"}, PrinterTools.CreateIpPort("10.20.30.40"))
    End Sub

    <Fact>
    Public Sub SimpleInstallAddsThePrinterOnItsPort()
        ' The form's values are copied into Globals by hand because the install dialogs read
        ' Globals, not the form.
        Using f = DriverTests.PickModel(MainFormTests.Server, "Samsung", "Samsung M2020 Series")
            f.tboxPrinterName.Text = "Office M2020"
            f.checkboxIsbidi.Checked = True
            Globals.isBidi = f.checkboxIsbidi.Checked
            Globals.isDefault = f.checkboxDefaultPrinter.Checked
            Globals.PrinterName = f.tboxPrinterName.Text
        End Using
        Globals.PortName = PrinterTools.CreateIpPort("10.20.30.41")(1)
        Globals.isExtractOk = False : Globals.isInstdrvOk = False : Globals.isInstPrnOk = False
        ' The order matters: download puts the INF in TempPath, the driver step installs it, and
        ' the printer step is refused unless an INF under the Windows inf folder names the driver.
        Using d As New frmDown : d.ShowDialog() : End Using
        Using d As New frmInstDrv : d.ShowDialog() : End Using
        Using d As New frmInstPrn : d.ShowDialog() : End Using
        Assert.True(Globals.isExtractOk AndAlso Globals.isInstdrvOk AndAlso Globals.isInstPrnOk)

        Dim listed As New StringWriter
        Dim console = System.Console.Out
        ' ListPrnt writes to the console, so its output is captured and the old writer restored.
        System.Console.SetOut(listed)
        PrinterTools.ListPrnt()
        System.Console.SetOut(console)
        ' Each listed line is name:port:bidi.
        Assert.Contains("Office M2020:IP_10.20.30.41:True", listed.ToString())
        ' Default holds because the default-printer box starts ticked.
        Assert.True(Wmi.GetObject("winmgmts:").ExecQuery("Select * from Win32_Printer Where Name = 'Office M2020'")(0).Default)
    End Sub

    <Fact>
    Public Sub DeletingWaitingDocumentsEmptiesTheSpoolFolderAndRestartsTheSpooler()
        Dim spool = Path.Combine(Wmi.WinDir, "system32", "spool", "printers")
        Directory.CreateDirectory(spool)
        ' Each job is an SPL and SHD pair.
        File.WriteAllText(Path.Combine(spool, "00001.SPL"), "job")
        File.WriteAllText(Path.Combine(spool, "00001.SHD"), "job")
        Globals.isDelQeueuOk = False
        Using d As New frmDelQueue : d.ShowDialog() : End Using
        Assert.True(Globals.isDelQeueuOk)
        Assert.Empty(Directory.GetFiles(spool))
        ' The Spooler must be running again afterwards.
        Assert.Equal("Running", Wmi.GetObject("winmgmts:").ExecQuery("Select * from Win32_Service where Name = 'Spooler'")(0).State)
    End Sub

    <Fact>
    Public Sub InstallStepsFailOnAMissingPortOrInf()
        ' The port was never created, so the status must not be "true".
        Assert.NotEqual("true", PrinterTools.AddPrinter("Nowhere", "IP_never.created", "Samsung M2020 Series", False, False)(0))
        Dim result = PrinterTools.InstDrv(Path.Combine(Globals.TempPath, "missing.inf"))
        ' A missing INF gives "false" with a message in the second element.
        Assert.Equal("false", result(0))
        Assert.NotEmpty(result(1))
    End Sub

End Class
