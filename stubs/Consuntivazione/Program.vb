' Stand-in for the main program, Consuntivazione.exe, that CheckUpdates replaces and starts:
' each start appends one line to Consuntivazione.log beside the exe, and does nothing else.
Module Program
    Sub Main()
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Consuntivazione.log"), "started " & Date.Now.ToString("s") & Environment.NewLine)
    End Sub
End Module
