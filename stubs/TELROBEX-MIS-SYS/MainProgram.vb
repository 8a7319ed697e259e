' Stand-in for the main program TELROBEX-MIS-SYS.exe, which is not part of this repository.
' SYS_UPDATE downloads and starts it; it writes one line in its working directory to show that it ran, and ends.
Module MainProgram
    Sub Main()
        System.IO.File.AppendAllText("TELROBEX-MIS-SYS.log", "TELROBEX-MIS-SYS started" & System.Environment.NewLine)
    End Sub
End Module
