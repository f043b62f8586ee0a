' Stand-in for the web browser, which this machine lacks: the program starts "IExplore.exe" with an
' address, and this only records that address, one line to standard output.
Module IExplore

    Sub Main(ByVal sArgs() As String)
        Console.WriteLine("IExplore: " & String.Join(" ", sArgs))
    End Sub

End Module
