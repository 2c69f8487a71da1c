' Stand-in for WMI, whose GetObject("winmgmts:...") does not bind off Windows. The vbproj compiles it into the
' program only when it is not built on Windows; PrinterTools' GetObject calls then bind to this module, and any
' other path goes on to Microsoft.VisualBasic's GetObject. It keeps ports, printers (with the default one), the
' Spooler's state and the spool folder in files under the folder that stands for C:\Windows ($WINDIR, else
' windows/ under the temp folder), and does only what PrinterTools calls.
Module Wmi

    Friend ReadOnly Property WinDir As String
        Get
            Return If(Environment.GetEnvironmentVariable("WINDIR"), IO.Path.Combine(IO.Path.GetTempPath(), "windows"))
        End Get
    End Property

    Friend Function WinFolder(name As String) As String
        Dim folder As String = IO.Path.Combine(WinDir, name)
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    Friend Function Failure(message As String) As Exception
        Return New Runtime.InteropServices.COMException(message, &H80041001)
    End Function

    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then
            Return New WmiService
        End If
        Return Interaction.GetObject(PathName, [Class])
    End Function

End Module

Public Class WmiService

    Public Function [Get](className As String) As Object
        Select Case className
            Case "Win32_TCPIPPrinterPort" : Return New Win32_TCPIPPrinterPort
            Case "Win32_Printer" : Return New Win32_Printer
        End Select
        Throw Failure("Not found: " & className)
    End Function

    ' WQL as PrinterTools writes it: all of a class, or by Name; ASSOCIATORS OF a folder for its files.
    Public Function ExecQuery(query As String) As List(Of Object)
        Dim result As New List(Of Object)
        Dim match = Text.RegularExpressions.Regex.Match(query, "Name\s*=\s*'((?:\\.|[^'\\])*)'")
        If query.StartsWith("ASSOCIATORS OF", StringComparison.OrdinalIgnoreCase) Then
            Dim folder = Text.RegularExpressions.Regex.Replace(match.Groups(1).Value, "^[A-Za-z]:\\Windows\\", "", Text.RegularExpressions.RegexOptions.IgnoreCase)
            For Each file In IO.Directory.GetFiles(WinFolder(folder.Replace("\"c, IO.Path.DirectorySeparatorChar)))
                result.Add(New CIM_DataFile With {.Name = file})
            Next
            Return result
        End If
        Dim name = If(match.Success, Text.RegularExpressions.Regex.Replace(match.Groups(1).Value, "\\(.)", "$1"), Nothing)
        If query.Contains("Win32_Service") Then
            If name Is Nothing OrElse name = "Spooler" Then result.Add(New Win32_Service)
        ElseIf query.Contains("Win32_Printer") Then
            For Each file In IO.Directory.GetFiles(WinFolder("wmi/printers"))
                If name Is Nothing OrElse IO.Path.GetFileName(file) = name Then result.Add(Win32_Printer.Load(file))
            Next
        End If
        Return result
    End Function

End Class

Public Class Win32_TCPIPPrinterPort
    Public Property Name As String
    Public Property Protocol As Integer
    Public Property HostAddress As String
    Public Property PortNumber As Integer
    Public Property SNMPEnabled As Boolean
    Public Property SNMPCommunity As String

    Public Function SpawnInstance_() As Win32_TCPIPPrinterPort
        Return New Win32_TCPIPPrinterPort
    End Function

    Public Sub Put_()
        IO.File.WriteAllText(IO.Path.Combine(WinFolder("wmi/ports"), Name), HostAddress & ":" & PortNumber)
    End Sub
End Class

Public Class Win32_Printer
    Public Property Name As String
    Public Property DeviceID As String
    Public Property DriverName As String
    Public Property PortName As String
    Public Property EnableBIDI As Boolean
    Public Property [Default] As Boolean

    Public Function SpawnInstance_() As Win32_Printer
        Return New Win32_Printer
    End Function

    ' As WMI does, a printer is refused on a port that was never created or a driver that no installed INF names.
    Public Sub Put_()
        If Not IO.File.Exists(IO.Path.Combine(WinFolder("wmi/ports"), PortName)) Then Throw Failure("No such port: " & PortName)
        Dim quoted = """" & DriverName & """"
        If Not IO.Directory.GetFiles(WinFolder("inf"), "*.inf").Any(Function(inf) IO.File.ReadAllText(inf).Contains(quoted)) Then
            Throw Failure("No installed driver: " & DriverName)
        End If
        Save()
    End Sub

    Public Function SetDefaultPrinter() As Integer
        For Each file In IO.Directory.GetFiles(WinFolder("wmi/printers"))
            Dim printer = Load(file)
            printer.Default = printer.Name = Name
            printer.Save()
        Next
        Return 0
    End Function

    Private Sub Save()
        IO.File.WriteAllLines(IO.Path.Combine(WinFolder("wmi/printers"), Name), {DriverName, PortName, EnableBIDI.ToString(), [Default].ToString()})
    End Sub

    Friend Shared Function Load(file As String) As Win32_Printer
        Dim lines = IO.File.ReadAllLines(file)
        Dim name = IO.Path.GetFileName(file)
        Return New Win32_Printer With {.Name = name, .DeviceID = name, .DriverName = lines(0), .PortName = lines(1),
            .EnableBIDI = CBool(lines(2)), .Default = CBool(lines(3))}
    End Function
End Class

Public Class Win32_Service
    Public ReadOnly Property Name As String = "Spooler"

    Public ReadOnly Property State As String
        Get
            Dim file = IO.Path.Combine(WinFolder("wmi"), Name)
            Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "Running")
        End Get
    End Property

    Public Function StopService() As Integer
        IO.File.WriteAllText(IO.Path.Combine(WinFolder("wmi"), Name), "Stopped")
        Return 0
    End Function

    Public Function StartService() As Integer
        IO.File.WriteAllText(IO.Path.Combine(WinFolder("wmi"), Name), "Running")
        Return 0
    End Function
End Class

Public Class CIM_DataFile
    Public Property Name As String

    ' A spooled file is held open while the Spooler runs: 15 is WMI's sharing violation.
    Public Function Delete() As Integer
        If New Win32_Service().State = "Running" Then Return 15
        IO.File.Delete(Name)
        Return 0
    End Function
End Class
