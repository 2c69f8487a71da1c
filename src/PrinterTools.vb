Imports System.Runtime.InteropServices

Public Class PrinterTools


    ''' <summary>
    ''' SPOST_NONE through SPOST_MAX take the values 0 to 3, matching the setupapi media-type
    ''' constants in that order.
    ''' </summary>
    Private Enum OemSourceMediaType
        SPOST_NONE
        SPOST_PATH
        SPOST_URL
        SPOST_MAX
    End Enum

    Private Enum OemCopyStyle
        SP_COPY_NEWER = &H4
        SP_COPY_NEWER_ONLY = &H10000
        SP_COPY_OEMINF_CATALOG_ONLY = &H40000
    End Enum

    <System.Runtime.InteropServices.DllImport("setupapi.dll", CharSet:=Runtime.InteropServices.CharSet.Unicode)>
    Public Shared Function InstallHinfSection(hwnd As IntPtr, Modul As IntPtr, hwndParent As IntPtr, Flags As Integer) As IntPtr
    End Function


    ''' <summary>
    ''' SetLastError:=True is what allows InstDrv to read the failure code with
    ''' Marshal.GetLastWin32Error afterwards.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("setupapi.dll", CharSet:=Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)>
    Private Shared Function SetupCopyOEMInf(SourceInfFileName As String, OEMSourceMediaLocation As String, OEMSourceMediaType As OemSourceMediaType, CopyStyle As OemCopyStyle, DestinationInfFileName As String, DestinationInfFileNameSize As Integer, ByRef RequiredSize As Integer, DestinationInfFileNameComponent As String) As Boolean
    End Function

    <System.Runtime.InteropServices.DllImport("Winspool.drv", CharSet:=Runtime.InteropServices.CharSet.Unicode)>
    Private Shared Function SetDefaultPrinter(ByVal printerName As String) As Boolean
    End Function

    ''' <summary>
    ''' Queries Win32_Printer on the local machine (".") through WMI and writes name:port:bidi to
    ''' the console for each printer.
    ''' </summary>
    Public Shared Sub ListPrnt()

        Dim objWMIServ, objPrinters, objPrinter As Object
        Dim LocDevice As String = "."
        Dim strName, strPort, strBidi As String

        objWMIServ = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" + LocDevice + "\root\cimv2")
        objPrinters = objWMIServ.ExecQuery("Select * From Win32_Printer")

        For Each objPrinter In objPrinters

            strName = objPrinter.Name
            strPort = objPrinter.portname
            strBidi = objPrinter.EnableBIDI.ToString

            Console.WriteLine(strName + ":" + strPort + ":" + strBidi)

        Next

    End Sub


    '포트 추가
    Public Shared Function CreateIpPort(ByRef portIp As String) As String()

        Dim PortName As String

        Try

            PortName = "IP_" + portIp
            Dim objWMIServ, objNewPort As Object
            Dim strDevice As String = "."
            objWMIServ = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" + strDevice + "\root\cimv2")
            ' SpawnInstance_ only builds the object in memory; the port is not created until Put_
            ' commits it. Port 9100 is the standard raw TCP printing port.
            objNewPort = objWMIServ.Get("Win32_TCPIPPrinterPort").SpawnInstance_
            objNewPort.Name = PortName
            objNewPort.Protocol = 1
            objNewPort.HostAddress = portIp
            objNewPort.PortNumber = "9100"
            objNewPort.SNMPEnabled = True
            objNewPort.SNMPCommunity = "public"
            objNewPort.Put_()
            ' Every method here reports through a two-element string array: a status string, then
            ' a message or name. Callers compare the strings.
            Return New String() {"true", PortName}

        Catch ex As Exception

            Return New String() {"false", ex.ToString}
        End Try

    End Function

    '드라이버 설치
    Public Shared Function InstDrv(ByRef _infName As String) As String()

        Dim copyResult As Boolean = False
        Dim SourceInfFileName As String = _infName
        Dim reqSize As Integer = 0

        ' SetupCopyOEMInf copies the INF into the system INF store. Passing Nothing and 0 for the
        ' destination buffer means the name of the copied file is not retrieved; only success
        ' matters here.
        copyResult = SetupCopyOEMInf(SourceInfFileName, "", OemSourceMediaType.SPOST_NONE, OemCopyStyle.SP_COPY_NEWER, Nothing, 0, reqSize, Nothing)

        If copyResult = True Then

            Return New String() {"true", "설치완료"}

        Else

            ' The error code is read immediately after the failing call, before any other API call
            ' can overwrite it. It is then turned into a readable message.
            Dim num As Integer = Marshal.GetLastWin32Error()
            Dim msg As String = New System.ComponentModel.Win32Exception(num).Message
            Return New String() {"false", msg}

        End If

    End Function

    '프린터 추가
    Public Shared Function AddPrinter(ByVal printerName As String, ByVal portName As String, ByVal driverName As String, ByVal isBidi As Boolean, ByVal isDefault As Boolean) As String()

        Try

            Dim Device, objWMIService As Object
            Dim strDevice As String = "."
            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" + strDevice + "\root\cimv2")
            ' DeviceID and Name are both set to printerName, and Put_ creates the printer.
            ' driverName has to match a driver that is already installed, for example by InstDrv.
            Device = objWMIService.Get("Win32_Printer").SpawnInstance_()
            Device.DriverName = driverName
            Device.PortName = portName
            Device.DeviceID = printerName
            Device.Name = printerName
            Device.EnableBIDI = isBidi
            Device.Put_()

            If isDefault Then
                ' Backslashes are doubled before quotes are escaped. In the reverse order, the
                ' backslash added for a quote would itself be doubled. For example, Office\A's
                ' becomes Office\\A\'s in the WQL string.
                Dim objitems = objWMIService.ExecQuery("Select * from Win32_Printer Where Name = '" + Replace(Replace(printerName, "\", "\\"), "'", "\'") + "'")
                For Each Device In objitems
                    ' This calls the WMI method on the Win32_Printer object, not the Winspool
                    ' SetDefaultPrinter declared above.
                    Device.SetDefaultPrinter()
                Next
            End If

            Return New String() {"true", "설치성공"}

        Catch ex As Exception

            ' On failure, element 1 carries the full exception text.
            Return New String() {"fals", ex.ToString}

        End Try

    End Function

    '프린트 큐 삭제
    Public Shared Function Delqueue() As String()

        Try

            Dim objWMIService, colItems, objItem As Object
            Dim colFiles As Object
            Dim objFile As Object
            Dim strDevice As String = "."

            objWMIService = GetObject("winmgmts:\\" + strDevice + "\root\cimv2")
            colItems = objWMIService.ExecQuery("Select * from Win32_Service where Name = 'Spooler'")
            For Each objItem In colItems
                ' Files in the spool folder stay in use while the spooler runs, so the service is
                ' stopped first, and only when its state is "Running".
                If objItem.State = "Running" And objItem.name = "Spooler" Then
                    objItem.StopService()
                End If
            Next
            ' Lists every file directly inside the fixed spool\printers folder on the C: drive;
            ' each one is then deleted.
            colFiles = objWMIService.ExecQuery("ASSOCIATORS OF {Win32_Directory.Name='C:\Windows\system32\spool\printers'} Where ResultClass = CIM_DataFile")
            For Each objFile In colFiles
                objFile.Delete
            Next
            ' The same result set from the first query is enumerated again to restart the spooler
            ' once the files are gone.
            For Each objItem In colItems
                If objItem.name = "Spooler" Then
                    objItem.StartService()
                End If
            Next

            Return New String() {"true", "삭제성공"}
        Catch ex As Exception
            Return New String() {"false", ex.ToString}

        End Try

    End Function


End Class
