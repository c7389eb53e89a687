''' <summary>
''' Stand-in for RemCtMenu.exe, the product's separate removal tool, which is not here. It appends
''' the arguments it was given, with the time, to RemCtMenu.log beside itself and ends.
''' </summary>
Module RemCtMenu

    Sub Main(ByVal args() As String)
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RemCtMenu.log"), _
                              Now & " " & String.Join(" ", args) & Environment.NewLine)
    End Sub

End Module
