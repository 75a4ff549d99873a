' Stand-in for Visual Basic's Shell, in the one form that Battery.vb calls (the path and an
' AppWinStyle, returning the process id): Mono's Shell throws FileNotFoundException for a path that
' holds a backslash and for a file that is not executable, such as update.bat. Compiled into the
' program only where the build does not run on Windows; a member of the program's root namespace is
' found before Microsoft.VisualBasic.Interaction.Shell, so Battery.vb's call reaches it unchanged,
' and on Windows the real Shell is used.
' It does what Windows does for a batch file: it starts the command interpreter named in the
' environment variable COMSPEC with "/c" and the file's path (backslashes read as slashes), and
' does not wait for it.
Module Befehlszeile

    Public Function Shell(ByVal PathName As String, ByVal Style As AppWinStyle) As Integer
        Dim Start As New ProcessStartInfo(Environment.GetEnvironmentVariable("COMSPEC"), "/c """ & PathName.Replace("\", "/") & """") With {.UseShellExecute = False}
        Return Process.Start(Start).Id
    End Function
End Module
