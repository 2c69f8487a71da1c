Imports System.IO
Imports Xunit

' The main window's jobs, through FrmMain as the program shows it. Globals is shared: run one at a time.
Public Class MainFormTests

    Friend Const Server As String = "http://drivers.example:88/drv2019/"

    ' A driver server that has nothing: the catalogue then comes from beside the program.
    Friend Shared ReadOnly NoServer As String = New Uri(Path.Combine(Path.GetTempPath(), "nosvr")).AbsoluteUri & "/"

    ''' <summary>
    ''' SvrAddress is set before the form is built because the form takes its catalogue source from
    ''' it; DoEvents lets the shown form's start-up handlers run before the caller looks at it.
    ''' </summary>
    Friend Shared Function ShowMain(svr As String) As FrmMain
        Globals.SvrAddress = svr
        Dim f As New FrmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub StartListsEachMakerOnceFillsIpAndTicksDefault()
        Using f = ShowMain(NoServer)
            ' The maker list is bound to rows, so each item is a DataRowView read by its Maker
            ' column.
            Dim makers = f.cboxMenufacture.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("Maker"))).ToArray()
            ' Each maker appears once, in this order.
            Assert.Equal({"Samsung", "Sindoh", "HP"}, makers)
            ' With NoServer, the catalogue path falls back to the program's folder.
            Assert.Equal(Application.StartupPath, Globals.appFilePath)
            ' The IP box holds the first three octets and a trailing dot, the same shape spliteIp
            ' returns.
            Assert.Matches("^\d+\.\d+\.\d+\.$", f.tboxIp.Text)
            Assert.True(f.checkboxDefaultPrinter.Checked)
            Assert.Equal("Samsung M2020 Series", f.cboxModel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PickingAMakerListsItsModelsOfThisBitness()
        Using f = ShowMain(NoServer)
            f.cboxMenufacture.SelectedValue = "HP"
            ' Bitness decides which model shows: one HP model for 64-bit, another for 32-bit.
            Dim expected = If(Environment.Is64BitOperatingSystem, "HP LaserJet M404", "HP LaserJet P1102")
            Assert.Equal({expected}, f.cboxModel.Items.Cast(Of String).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub PickingAModelKeepsItsFilesAndNamesThePrinter()
        Using f = ShowMain(NoServer)
            f.cboxModel.SelectedItem = "Samsung C480 Series"
            Assert.Equal("Samsung C480 Series", f.tboxPrinterName.Text)
            ' The driver zip also follows bitness.
            Assert.Equal(If(Environment.Is64BitOperatingSystem, "samsung_c480_x64.zip", "samsung_c480_x86.zip"), Globals.DriverPath)
            Assert.Equal("sc480.inf", Globals.InfName)
            Assert.Equal("C480_Setup.exe", Globals.SetupName)
        End Using
    End Sub

    <Fact>
    Public Sub ContextMenuIsWrittenToTheRegistry()
        Using f = ShowMain(NoServer)
            f.Button1.PerformClick()
            Dim key = "HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2"
            Assert.Equal("컴퓨터 관리", Microsoft.Win32.Registry.GetValue(key, "MUIVerb", Nothing))
            Assert.Equal("regedit.exe", Microsoft.Win32.Registry.GetValue(key & "\shell\10_Regedit\command", "", Nothing))
            ' The status label confirms that the registry write went through.
            Assert.Equal("레지스트리 등록완료", f.ToolStripStatusLabel1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub IpRules()
        Assert.True(Globals.checkIp("192.168.0.10"))
        Assert.False(Globals.checkIp("192.168.0"))
        Assert.False(Globals.checkIp("192.168.0.300"))
        Assert.False(Globals.checkIp("a.b.c.d"))
        ' spliteIp keeps everything up to and including the last dot.
        Assert.Equal("10.1.2.", Globals.spliteIp("10.1.2.3"))
        ' A non-IPv4 address yields an empty string.
        Assert.Equal("", Globals.spliteIp("fe80::1"))
    End Sub

End Class
