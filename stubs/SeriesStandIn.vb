' Stand-in for the programs of the series that are not in this project (062144, 066148, 044123,
' 068150 and 040107.exe). The root build copies it into bin/ under each of those file names, so that
' the program before it can start it by name. It prints the file it was started as, and ends.
Module SeriesStandIn
    Sub Main()
        Console.WriteLine("stand-in started as " & IO.Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location))
    End Sub
End Module
