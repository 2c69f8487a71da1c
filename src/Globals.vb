Imports System.IO
Imports System.Net

Module Globals

    Public MakerName As String
    Public ModelName As String
    Public DriverPath As String
    Public PortName As String
    Public InfName As String
    Public SetupName As String
    ''' <summary>
    ''' Shared temporary-folder path, fixed once when the module is first used.
    ''' </summary>
    Public TempPath As String = System.IO.Path.GetTempPath()
    Public SvrAddress As String = "http://drivers.example:88/drv2019/"
    Public PrinterName As String

    ''' <summary>
    ''' The flags below are module-wide state that other code sets and reads. Only isSvrOk and
    ''' isLocal get explicit starting values; the rest start as False.
    ''' </summary>
    Public isBidi As Boolean '양방향 설정
    Public isDefault As Boolean '기본 프린터 설정
    Public isSvrOk As Boolean = True '서버 통신 상태
    Public isLocal As Boolean = False '로컬에 해당 드라이버 존재 여부
    Public isExtractOk As Boolean '압축 해제 완료
    Public isInstdrvOk As Boolean '드라이버 설치 완료 
    Public isInstPrnOk As Boolean '프린터 추가 완료
    Public isDelQeueuOk As Boolean '큐 삭제 완료

    Public MyIpadress As String '내아이피
    Public OsVer As String '내 Os비트 
    Public appFilePath As String '실행파일의 위치


    ''' <summary>
    ''' Builds a new table holding only the distinct Maker values from the "printer" table.
    ''' ToTable(True, ...) drops duplicate rows, so each maker appears once.
    ''' </summary>
    Public Function DistMaker(ds As DataSet) As DataTable

        Dim dt As DataTable = ds.Tables("printer")
        Dim dvt As DataTable = dt.DefaultView.ToTable(True, "Maker")
        Return dvt

    End Function


    Public Function SelectModelByMaker(ByVal ds As DataSet, ByVal maker As String) As DataRow()
        Dim rows As DataRow()
        Try

            Dim table As DataTable = ds.Tables("Printer")
            ' Single quotes are doubled so the name stays one literal in the filter expression.
            ' For example, O'Neil becomes 'O''Neil'.
            rows = table.Select("Maker = '" + Replace(maker, "'", "''") + "'")
            Return rows

        Catch ex As Exception

            ' Any exception gives Nothing rather than an empty array, so callers must check for
            ' both.
            rows = Nothing

        End Try
        Return rows
    End Function
    '^프린터 리스트 구하기
    Public Function SelectList(maker As String, modelname As String, ByRef ds As DataSet) As DataRow()

        ' Matches on maker, model and the OsVer global. OsVer must therefore be set first, for
        ' example from CheckOs, or no row will match the Ver column.
        Dim str As String = " Maker = '" + Replace(maker, "'", "''") + "' and " + "Model = '" + Replace(modelname, "'", "''") + "' and " + "Ver = '" + Replace(OsVer, "'", "''") + "'"
        Dim rows As DataRow()
        Try
            Dim table As DataTable = ds.Tables("Printer")
            rows = table.Select(str)
            Return rows
        Catch ex As Exception
            rows = Nothing
        End Try
        Return rows

    End Function

    '^아이피대역 구하기
    Public Function getMyip() As String

        ' Resolves this machine's own host name and returns the first IPv4 address as text, or ""
        ' when it has none.
        Dim ipe As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName)
        Dim addrlist() As System.Net.IPAddress = ipe.AddressList
        Return If(addrlist.FirstOrDefault(
            Function(i)
                Return i.AddressFamily = Sockets.AddressFamily.InterNetwork
            End Function)?.ToString(), "")


    End Function

    Public Function spliteIp(ByVal Myip As String) As String

        Dim strip() As String = Myip.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries)

        If strip.Length = 4 Then
            Return strip(0) + "." + strip(1) + "." + strip(2) + "."
        Else
            Return ""
        End If

    End Function

    Public Function checkIp(ByVal ip As String) As Boolean

        Dim strip() As String = ip.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries)

        ' The four-part check runs before TryParse because TryParse alone also accepts short forms
        ' such as "10.1". Empty parts are dropped first, so "1..2.3.4" passes the count but then
        ' fails TryParse.
        If strip.Length = 4 Then
            Dim resut As IPAddress
            If Net.IPAddress.TryParse(ip, resut) Then
                Return True
            Else
                Return False
            End If

        Else

            Return False

        End If

    End Function

    Public Function CheckOs() As String

        ' Returns "64" or "32" as text, in the form SelectList compares against the Ver column
        ' through OsVer.
        If Environment.Is64BitOperatingSystem = True Then
            Return "64"
        Else
            Return "32"
        End If

    End Function

    Public Function isSvrFileExist(url As String) As Boolean
        Try
            ' Only reachability matters, so the response is disposed at once. An unreachable host,
            ' or an error status that makes GetResponse throw, returns False.
            Dim request As WebRequest = WebRequest.Create(url)
            Using response As WebResponse = request.GetResponse()
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function isFileExist(path As String) As Boolean

        If IO.File.Exists(path) Then

            Return True

        Else
            Return False
        End If
    End Function

End Module
