Imports ixnovan.Globals
Imports System.IO

Public Class FrmMain
    Private WithEvents _bsData As New BindingSource
    ''' <summary>
    ''' Holds the printer catalog read in Load from the schema and XML files; both combo-box
    ''' handlers query its Printer table, so it must be filled before any selection event runs.
    ''' </summary>
    Dim ds As New DataSet

    ''' <summary>
    ''' Copies the form choices into the shared settings, then runs download, driver install and
    ''' printer install as modal dialogs in that order. Each stage's flag is checked after its
    ''' dialog closes, and a false flag ends the chain with a message so later stages never run.
    ''' </summary>
    Private Sub btnSimpleinstall_Click(sender As Object, e As EventArgs) Handles btnSimpleinstall.Click
        isBidi = checkboxIsbidi.Checked
        isDefault = checkboxDefaultPrinter.Checked
        PrinterName = tboxPrinterName.Text

        ' PortName is set only when btn_CreatePort_Click creates a port successfully, so trying to
        ' install before that stops here.
        If PortName Is Nothing Then
            MessageBox.Show("포트를 생성해 주시기 바랍니다.")
            Return
        End If

        Dim frmDownDlg As New ixnovan.frmDown
        ' ShowDialog blocks until the dialog closes, and a form shown modally is not disposed on
        ' close, hence the explicit Dispose.
        frmDownDlg.ShowDialog()
        frmDownDlg.Dispose()
        If isExtractOk = False Then
            MessageBox.Show("다운로드&압축해제 실패")
            Return
        End If

        Dim frmInstDrvDlg As New ixnovan.frmInstDrv
        frmInstDrvDlg.ShowDialog()
        frmInstDrvDlg.Dispose()
        If isInstdrvOk = False Then
            MessageBox.Show("드라이버 인스톨 실패")
            Return
        End If

        Dim frmInsPrnDlg As New ixnovan.frmInstPrn
        frmInsPrnDlg.ShowDialog()
        frmInsPrnDlg.Dispose()
        If isInstPrnOk = False Then
            MessageBox.Show("프린터설치 실패")
            Return
        End If

        MessageBox.Show("프린터 설치 성공")

    End Sub

    ''' <summary>
    ''' Sets OsVer first because both combo-box queries filter on it, then finds and loads the
    ''' catalog files so the maker list can be bound.
    ''' </summary>
    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'os체크
        OsVer = CheckOs()

        Dim printerXmlFile As String
        Dim printerXsdFile As String

        ' Lookup order is the server folder, then the startup folder, then a folder the user
        ' picks. Only the XML file's existence is tested at each step; the XSD is taken from the
        ' same folder.
        appFilePath = SvrAddress
        printerXmlFile = Path.Combine(appFilePath, "ojp.xml")
        printerXsdFile = Path.Combine(appFilePath, "ojp.xsd")
        If isSvrFileExist(printerXmlFile) = False Then
            ' Marks that the catalog did not come from the server folder.
            isLocal = True
            appFilePath = Application.StartupPath
            printerXmlFile = Path.Combine(appFilePath, "ojp.xml")
            printerXsdFile = Path.Combine(appFilePath, "ojp.xsd")

            If isFileExist(printerXmlFile) = False Then
                Dim folderDlg As New FolderBrowserDialog
                folderDlg.SelectedPath = Application.StartupPath
                folderDlg.Description = "xml파일 경로를 입력하세요"
                ' If the user cancels, the paths still point at the startup folder, so the read
                ' below fails and the application exits.
                If DialogResult.OK = folderDlg.ShowDialog() Then
                    appFilePath = folderDlg.SelectedPath
                    printerXmlFile = Path.Combine(appFilePath, "ojp.xml")
                    printerXsdFile = Path.Combine(appFilePath, "ojp.xsd")
                End If
            End If

        End If

        Try
            ' The schema is read before the data so the tables and columns get their declared
            ' structure.
            ds.ReadXmlSchema(printerXsdFile)
            ds.ReadXml(printerXmlFile)

            Dim distTable As DataTable = DistMaker(ds)

            With cboxMenufacture
                .DisplayMember = "Maker"
                .ValueMember = "Maker"
                ' DataSource is assigned after DisplayMember and ValueMember so the first binding
                ' already uses the Maker column. Binding selects the first maker, which fills the
                ' model list through the maker handler.
                .DataSource = distTable
            End With

        Catch ex As Exception
            MessageBox.Show("프린터 목록을 열 수 없어 종료합니다.")
            ' Application.Exit does not stop this method, hence the Return that skips the IP and
            ' checkbox setup.
            Application.Exit()
            Return
        End Try

        'ip주소 가져오기
        MyIpadress = getMyip()
        ' Prefills the IP box from this machine's address passed through spliteIp, ready for port
        ' creation.
        tboxIp.Text = spliteIp(MyIpadress)

        checkboxDefaultPrinter.Checked = True

    End Sub

    ''' <summary>
    ''' Rebuilds the model list for the chosen maker, keeping only rows whose Ver equals the
    ''' detected OS.
    ''' </summary>
    Private Sub cboxMenufacture_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxMenufacture.SelectedIndexChanged
        Dim stqueryCondition As String
        Dim drows() As DataRow
        cboxModel.Items.Clear()

        MakerName = cboxMenufacture.Text
        Try
            Dim dt As DataTable = ds.Tables("Printer")
            ' Single quotes are doubled so a name that contains one stays inside its
            ' DataTable.Select string literal. For example, a maker O'Neil is written as
            ' 'O''Neil'.
            stqueryCondition = " Maker ='" + Replace(MakerName, "'", "''") + "'" + "and Ver ='" + Replace(OsVer, "'", "''") + "'" + ""
            drows = dt.Select(stqueryCondition)

            For Each row As DataRow In drows
                '콤보박스는 모델명 첫번째(idex1)만 가져온다.
                cboxModel.Items.Add(row(1).ToString)
                ' Items.Clear left the selection at -1, so the first add moves it to 0. That
                ' change fires the model handler, which fills the driver details for the first
                ' model.
                cboxModel.SelectedIndex = 0
            Next

        Catch ex As Exception
            ' A missing Printer table or a bad filter ends up here, and the model list stays
            ' empty.
            Debug.WriteLine("변환에러")
            drows = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Runs only the download and extract dialog, then launches the setup program named in the
    ''' catalog from TempPath instead of the driver and printer dialogs.
    ''' </summary>
    Private Sub btnInstall_Click(sender As Object, e As EventArgs) Handles btnInstall.Click

        ' In VB, comparing a String with = Nothing is also true for an empty string. So the empty
        ' SetupName that the model handler sets when no row matches also stops here.
        If SetupName = Nothing Then
            MessageBox.Show("실행파일이 지정되지 않았거나" & vbCrLf & "설치실행파일이 없는 드라이버 입니다.")
            Return
        End If

        Dim frmDownDlg As New ixnovan.frmDown
        frmDownDlg.ShowDialog()
        frmDownDlg.Dispose()
        If isExtractOk = False Then
            MessageBox.Show("다운로드&압축해제 실패")
            Return
        End If

        ' SetupName is taken relative to TempPath. For example, TempPath C:\Temp\drv and SetupName
        ' setup.exe give C:\Temp\drv\setup.exe.
        Dim SetupPath As String = Path.Combine(TempPath, SetupName)
        If File.Exists(SetupPath) = False Then
            MessageBox.Show("지정한 실행파일이 없습니다.")
            Return
        End If

        ' Process.Start returns without waiting, so this handler ends while the setup program is
        ' still running.
        System.Diagnostics.Process.Start(SetupPath)

    End Sub

    ''' <summary>
    ''' Validates the typed address, then asks PrinterTools.CreateIpPort for a port. By its use
    ''' here, index 0 of the result holds a status string and index 1 holds the port name or the
    ''' failure text.
    ''' </summary>
    Private Sub btn_CreatePort_Click(sender As Object, e As EventArgs) Handles btn_CreatePort.Click
        Dim ipAdress As String
        ipAdress = tboxIp.Text

        Dim isChk As Boolean = checkIp(ipAdress)

        If isChk Then
            Dim azRslt As String()
            Dim msg As String
            azRslt = PrinterTools.CreateIpPort(ipAdress)

            ' Only the exact lowercase string "true" counts as success, and only then is PortName
            ' set, which allows the simple install to proceed.
            If azRslt(0) = "true" Then
                msg = "포트생성-성공 : " + azRslt(1)
                PortName = azRslt(1)
                MessageBox.Show(msg)
            Else
                msg = "포트생성-실패 : " + azRslt(1)
                MessageBox.Show(msg)
            End If

        Else
            '틀리면 '올바른 아이피가 아닙니다'를 리턴한다.
            MessageBox.Show("올바른 아이피가 아닙니다")
        End If

    End Sub

    ''' <summary>
    ''' Finds the catalog row for this maker, model and OS and copies its driver fields into the
    ''' shared settings read by the install steps.
    ''' </summary>
    Private Sub cboxModel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxModel.SelectedIndexChanged
        MakerName = cboxMenufacture.Text
        ModelName = cboxModel.Text

        Dim dbdrives() As DataRow

        Dim querystr As String = " Maker = '" + Replace(MakerName, "'", "''") + "' and Model = '" + Replace(ModelName, "'", "''") + "' and Ver = '" + Replace(OsVer, "'", "''") + "'" + ""
        Dim dt As DataTable = ds.Tables("Printer")

        dbdrives = dt.Select(querystr)
        ' These are cleared first so a combination with no matching row leaves empty values
        ' instead of the previous model's. With several matches, the last row's values remain.
        DriverPath = ""
        InfName = ""
        SetupName = ""
        For Each row As DataRow In dbdrives
            ' Columns are read by position, so the catalog schema must keep the order Maker,
            ' Model, DriverPath, InfName, SetupName.
            MakerName = CStr(row(0))
            ModelName = CStr(row(1))
            DriverPath = CStr(row(2))
            InfName = CStr(row(3))
            SetupName = CStr(row(4))

            Debug.WriteLine("{0}, {1}, {2}, {3}, {4}, {5}", OsVer, MakerName, ModelName, DriverPath, InfName, SetupName)
        Next
        ' The model name becomes the suggested printer name; the user can edit it before the
        ' simple install reads the box.
        tboxPrinterName.Text = ModelName
    End Sub

    ''' <summary>
    ''' Shows the queue deletion dialog and reports success only if isDelQeueuOk is true afterwards.
    ''' A false flag shows nothing.
    ''' </summary>
    Private Sub btnDelQeueu_Click(sender As Object, e As EventArgs) Handles btnDelQeueu.Click
        Dim frmDelQueueDlg As New frmDelQueue

        frmDelQueueDlg.ShowDialog()
        frmDelQueueDlg.Dispose()

        If isDelQeueuOk = True Then
            MessageBox.Show("프린터 대기문서를 삭제하였습니다.")
        End If
    End Sub


    ''' <summary>
    ''' Builds a cascading context menu for the desktop and folder background under
    ''' HKEY_CLASSES_ROOT. Writing to that hive normally requires the process to run elevated.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        '등록한다 : 레지구조는 상위 레지값이 있어야 하위값이 나옮 따라서 상위부터 만들어준다.
        '관리 
        '컴퓨터 관리

        My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("Directory\Background\shell\ALRODOR2", False)

        ' The old tree was deleted just before, without error if it was missing, so each run
        ' rebuilds the menu with no stale entries. An empty SubCommands value together with child
        ' keys under shell makes Explorer show this entry as a submenu.
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2", "MUIVerb", "컴퓨터 관리")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2", "SubCommands", "")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2", "Position", "Bottom")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2", "Icon", "msinfo32.exe")

        '관리 하위
        '전산 프린터
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\00_ALBETOR", "", "가람전산 프린터")
        ' The numeric prefixes on the child key names keep the submenu entries in the intended
        ' order.
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\00_ALBETOR", "NoWorkingDirectory", "")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\00_ALBETOR", "icon", "C:\\Program Files\\Internet Explorer\\iexplore.exe, 1")
        ' The default value of each command subkey is the command line Explorer runs when that
        ' entry is clicked.
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\00_ALBETOR\command", "", "C:\\Program Files\\Internet Explorer\\iexplore.exe  http://printer-help.example")

        '전산 원격지원 요청
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\01_Remote", "", "가람전산 원격지원 요청")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\01_Remote", "NoWorkingDirectory", "")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\01_Remote", "icon", "C:\\Program Files\\Internet Explorer\\iexplore.exe, 1")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\01_Remote\command", "", "C:\\Program Files\\Internet Explorer\\iexplore.exe  http://support.example:88/remote.html")

        '프린터 폴더(&F) 열기
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\02_Printer", "", "프린터 폴더(&F) 열기")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\02_Printer", "NoWorkingDirectory", "")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\02_Printer", "icon", "shell32.dll,58")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\02_Printer\command", "", "rundll32.exe shell32.dll,SHHelpShortcuts_RunDLL PrintersFolder")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\02_Printer", "CommandFlags", &H20)

        '인쇄 관리(&M)
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\03_PrnMng", "", "인쇄 관리(&M)")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\03_PrnMng", "icon", "DeviceCenter.dll,-1")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\03_PrnMng", "Position", "Bottom")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\03_PrnMng\command", "", "mmc.exe printmanagement.msc")

        '프린터 추가마법사(&A)
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\04_AddPrn", "", "프린터 추가마법사(&A)")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\04_AddPrn", "icon", "shell32.dll,59")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\04_AddPrn", "NoWorkingDirectory", "")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\04_AddPrn\command", "", "rundll32.exe shell32.dll,SHHelpShortcuts_RunDLL AddPrinter")

        '제어판
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\05_Control", "", "제어판")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\05_Control", "icon", "shell32.dll,-321")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\05_Control", "NoWorkingDirectory", "")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\05_Control", "Position", "Bottom")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\05_Control\command", "", "rundll32.exe shell32.dll,Control_RunDLL")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\05_Control", "CommandFlags", &H20)

        '장치관리자
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\06_Devmgmt", "", "장치관리자")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\06_Devmgmt", "icon", "mmc.exe")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\06_Devmgmt\command", "", "mmc.exe devmgmt.msc")

        '프로그램 및 기능
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\07_ProgramRemove", "", "프로그램 및 기능")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\07_ProgramRemove", "icon", "imageres.dll,-87")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\07_ProgramRemove\command", "", "control appwiz.cpl")

        '서비스 관리
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\08_Services", "", "서비스 관리")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\08_Services", "icon", "imageres.dll,-67")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\08_Services\command", "", "mmc.exe services.msc")

        '여기까지는 컴퓨터 관리

        'CMD(관리자 권한)
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\09_CMD", "", "CMD(관리자 권한)")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\09_CMD", "icon", "cmd.exe")
        ' Explorer replaces %V with the folder whose background was clicked, so pushd opens the
        ' prompt there. The doubled quotes put literal quotes around the path so paths with spaces
        ' still work.
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\09_CMD\command", "", "cmd.exe /s /k pushd ""%V""")

        '레지
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\10_Regedit", "", "레지스트리")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\10_Regedit", "icon", "regedit.exe")
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\Directory\Background\shell\ALRODOR2\shell\10_Regedit\command", "", "regedit.exe")

        ' The status text is reached only after every write above has succeeded, because a failing
        ' write throws before this line.
        ToolStripStatusLabel1.Text = "레지스트리 등록완료"


    End Sub


End Class
