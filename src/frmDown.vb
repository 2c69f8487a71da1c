Imports System.Net
Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports System.IO.Compression

Public Class frmDown

    ''' <summary>
    ''' Set True just before the worker starts and cleared at the end of DoWork. TimerUnzip reads it
    ''' to decide whether to keep polling.
    ''' </summary>
    Dim BGWActive As Boolean = False
    ''' <summary>
    ''' Written by the worker thread and read by TimerUnzip on the UI thread.
    ''' </summary>
    Dim BGWPercent As Integer = 0
    Dim BGWItem As String
    ''' <summary>
    ''' Sum of uncompressed entry lengths, used as the denominator for BGWPercent. It is added to
    ''' with +=, so TimerUnzip resets it to zero when it stops.
    ''' </summary>
    Dim FilesToUnzipSize As Integer = 0

    ''' <summary>
    ''' Both the URL and the local save path come from DriverPath. When the driver is taken from
    ''' disk instead, savefilename is replaced with the chosen file's path.
    ''' </summary>
    Dim downloadurl As String = SvrAddress + DriverPath
    Dim savefilename As String = Path.Combine(Application.StartupPath, DriverPath)

    Dim FolderToUnzipFilesTo As String = TempPath

    Public WithEvents Webdownloader As WebClient

    Private Sub btn_down_Click(sender As System.Object, e As System.EventArgs) Handles btn_down.Click


    End Sub

    ''' <summary>
    ''' The base gets a trailing separator so the prefix test cannot accept a sibling folder:
    ''' "C:\Temp2\x" fails against "C:\Temp\". An entry such as "..\a.dll" resolves outside the base
    ''' and throws, which ends DoWork with an error.
    ''' </summary>
    Private Shared Function ResolveEntryPath(baseFolder As String, entryName As String) As String
        Dim root As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder))
        If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            root &= Path.DirectorySeparatorChar.ToString()
        End If
        Dim fullPath As String = Path.GetFullPath(Path.Combine(root, entryName))
        If Not fullPath.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
            Throw New InvalidDataException("압축파일 항목 경로가 대상 폴더를 벗어납니다: " + entryName)
        End If
        Return fullPath
    End Function

    ''' <summary>
    ''' Extracts every entry of savefilename under FolderToUnzipFilesTo in 4 KB reads, publishing
    ''' progress only through the shared fields.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Using archive As ZipArchive = ZipFile.OpenRead(savefilename)
            For Each entry As ZipArchiveEntry In archive.Entries
                Using zippedStream As Stream = entry.Open()
                    Dim targetPath As String = ResolveEntryPath(FolderToUnzipFilesTo, entry.FullName)
                    Dim b(4095) As Byte
                    Dim s As Integer
                    Dim TotalReadByteSize As Integer

                    ' An entry with an empty Name is a folder entry, so only the directory is
                    ' created.
                    If String.IsNullOrEmpty(entry.Name) Then
                        Directory.CreateDirectory(Path.GetDirectoryName(targetPath))
                    Else
                        Directory.CreateDirectory(Path.GetDirectoryName(targetPath))
                        ' FileMode.Create overwrites any existing file at the target.
                        Using fs As FileStream = File.Open(targetPath, FileMode.Create)
                            Do

                                s = zippedStream.Read(b, 0, b.Length - 1)

                                If s > 0 Then

                                    fs.Write(b, 0, s)

                                    TotalReadByteSize = TotalReadByteSize + s

                                    ' Example: 2048 bytes read of a 8192-byte total gives 2048 /
                                    ' 8192 * 100 = 25.
                                    BGWPercent = CInt((TotalReadByteSize / FilesToUnzipSize) * 100)

                                End If
                            Loop Until s = 0
                        End Using

                    End If

                End Using


            Next entry

        End Using


        ' On the next tick, TimerUnzip sees False and stops.
        BGWActive = False

    End Sub

    ''' <summary>
    ''' The worker does not report progress itself, so this timer copies BGWPercent to the UI. Once
    ''' inactive, it stops and clears the counters for a later run.
    ''' </summary>
    Private Sub TimerUnzip_Tick(sender As Object, e As EventArgs) Handles TimerUnzip.Tick
        ' If the BackgroundWorker is not working then stop the Timer
        ' and set the ProgressBar value back to zero.
        If BGWActive = True Then
            probar.Value = BGWPercent
            lblProgress.Text = "압축풀기: " + BGWPercent.ToString + "%"
        Else
            TimerUnzip.Stop()
            probar.Value = 0
            FilesToUnzipSize = 0
            BGWPercent = 0
            BGWItem = ""
        End If
    End Sub
    Private Sub btnEnd_Click(sender As System.Object, e As System.EventArgs) Handles btnEnd.Click


    End Sub

    ''' <summary>
    ''' isExtractOk is True only if DoWork raised no exception, for example no path rejected by
    ''' ResolveEntryPath.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        'unzip 완료후 
        isExtractOk = e.Error Is Nothing
        Thread.Sleep(1000)
        Me.Close()

    End Sub


    ''' <summary>
    ''' There are two routes. If the server has the driver, it is downloaded asynchronously and
    ''' OnDownloadComplete starts extraction. Otherwise the archive's file name is looked for in the
    ''' startup folder, then in a folder the user picks. If it is still missing, the form closes.
    ''' </summary>
    Private Sub frmDown_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        isExtractOk = False
        btn_down.Visible = False
        btnEnd.Visible = False
        lblExtractProgress.Visible = False
        probarUnzip.Visible = False
        Thread.Sleep(1000)
        Dim driverExist As Boolean = isSvrFileExist(Path.Combine(SvrAddress, DriverPath))
        If (driverExist) Then
            probar.Visible = True

            Webdownloader = New WebClient()
            AddHandler Webdownloader.DownloadProgressChanged, AddressOf DownloadProgressChange
            AddHandler Webdownloader.DownloadFileCompleted, AddressOf OnDownloadComplete

            Webdownloader.DownloadFileAsync(New Uri(downloadurl), savefilename)
        Else
            ' Takes the text after the last backslash. If there is no backslash, LastIndexOf gives
            ' -1 and the whole DriverPath is kept.
            Dim driverfn As String = DriverPath.Substring(DriverPath.LastIndexOf("\") + 1)
            appFilePath = Application.StartupPath
            Dim fp As String = Path.Combine(appFilePath, driverfn)
            If (Not isFileExist(fp)) Then
                Dim fb As New FolderBrowserDialog
                fb.SelectedPath = Application.StartupPath
                fb.Description = "드라이버파일 경로를 입력하세요"
                If DialogResult.OK = fb.ShowDialog() Then
                    ' 폴더 경로 설정
                    appFilePath = fb.SelectedPath
                    fp = Path.Combine(appFilePath, driverfn)
                End If
            End If
            If (Not isFileExist(fp)) Then
                MessageBox.Show("드라이버파일을 찾을수 없습니다.")
                Me.Close()
                Return
            End If
            savefilename = fp
            ' If the archive cannot be opened, the form closes without extracting and isExtractOk
            ' stays False.
            Try

                Using archive As ZipArchive = ZipFile.OpenRead(fp)
                    For Each entry As ZipArchiveEntry In archive.Entries
                        FilesToUnzipSize += entry.Length
                    Next entry
                End Using

                ' BGWActive must be True before the timer starts, or the first tick would stop it.
                BGWActive = True
                TimerUnzip.Start()
                probar.Value = 0
                BackgroundWorker1.RunWorkerAsync()
            Catch ex As Exception
                Me.Close()
            End Try
        End If

    End Sub


    Private Sub DownloadProgressChange(sender As Object, e As DownloadProgressChangedEventArgs)
        Dim receivedBytesSize As Long = e.BytesReceived
        Dim totalBytesSize As Long = e.TotalBytesToReceive

        probar.Value = e.ProgressPercentage
        lblProgress.Text = "다운로드: " + FormatFileSize(receivedBytesSize) + " / " + FormatFileSize(totalBytesSize)
    End Sub

    ''' <summary>
    ''' On error or cancellation the form closes, leaving isExtractOk False as set in Load.
    ''' </summary>
    Private Sub OnDownloadComplete(sender As Object, e As AsyncCompletedEventArgs)
        'After Completion of download we are unzipping the files here
        If e.Error IsNot Nothing OrElse e.Cancelled Then
            Me.Close()
            Return
        End If

        Using archive As ZipArchive = ZipFile.OpenRead(savefilename)
            For Each entry As ZipArchiveEntry In archive.Entries
                FilesToUnzipSize += entry.Length
            Next entry
        End Using

        BGWActive = True
        TimerUnzip.Start()
        probar.Value = 0
        BackgroundWorker1.RunWorkerAsync()

    End Sub


    ''' <summary>
    ''' Thresholds compare the KB count against powers of 1000. Example: 1536 gives "1.50KB", and
    ''' 5,242,880 gives Num 5120, so the result is "5.00MB".
    ''' </summary>
    Private Shared Function FormatFileSize(Size As Long) As String
        Try
            Dim KB As Integer = 1024
            Dim MB As Integer = KB * KB
            If Size < KB Then Return (Size.ToString("D") & " bytes")
            Dim Num As Double = Size / KB
            If Num < 1000 Then Return ((Size / KB).ToString("N") + "KB")
            If Num < 1000000 Then Return ((Size / MB).ToString("N") + "MB")
            If Num < 10000000 Then Return ((Size / MB / KB).ToString("N") + "GB")
        Catch ex As Exception
            Return Size.ToString
        End Try
    End Function


End Class
