' Stand-in for a maker's setup program: writes its own path and the INF files beside it into setup.log in its folder.
Module Setup
    Sub Main()
        Dim exe As String = Reflection.Assembly.GetExecutingAssembly().Location
        Dim folder As String = IO.Path.GetDirectoryName(exe)
        Dim lines As New List(Of String) From {exe}
        lines.AddRange(IO.Directory.GetFiles(folder, "*.inf").Select(AddressOf IO.Path.GetFileName))
        IO.File.WriteAllLines(IO.Path.Combine(folder, "setup.log"), lines)
    End Sub
End Module
