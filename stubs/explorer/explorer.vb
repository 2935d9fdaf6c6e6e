' Stand-in for Explorer, which CrawlNotes runs to open its apps page: found on PATH as "explorer",
' it prints the address it was asked to open.
Module Explorer

    Sub Main(ByVal args() As String)
        Console.WriteLine(String.Join(" ", args))
    End Sub
End Module
