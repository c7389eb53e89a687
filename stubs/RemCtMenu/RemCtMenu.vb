''' <summary>
''' Stand-in for RemCtMenu.exe, the product's separate removal tool, which is not here. It appends
''' the arguments it was given, with the time, to RemCtMenu.log beside itself and ends.
''' </summary>
Module RemCtMenu

    Sub Main(ByVal args() As String)
        ' The launcher starts it by a path joined with a backslash, which is no separator under Mono.
        Dim szExe As String = Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, IO.Path.DirectorySeparatorChar)
        IO.File.AppendAllText(IO.Path.Combine(IO.Path.GetDirectoryName(szExe), "RemCtMenu.log"), _
                              Now & " " & String.Join(" ", args) & Environment.NewLine)
    End Sub

End Module
