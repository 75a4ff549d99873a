Imports System.Xml.Linq

' Der Stand-in des Update-Servers auf einem freien Port; das Programm erreicht ihn über http_proxy.
Public Class UpdateServerStart
    Implements IDisposable

    ''' <summary>
    ''' This folder is what the server offers; tests write version.txt and the program file into it.
    ''' </summary>
    Public ReadOnly Ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "BT-Update-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Server As Process

    Sub New()
        IO.Directory.CreateDirectory(Ordner)
        ' Port 0 makes the system pick a free port, which is read and then released for the
        ' server.
        Dim Suche As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Suche.Start()
        Dim Port As Integer = CType(Suche.LocalEndpoint, Net.IPEndPoint).Port
        Suche.Stop()
        ' The server runs as its own process under mono and gets the port and the folder.
        Server = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateServer.exe") & """ " & Port & " """ & Ordner & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The first output line comes after the listener has started, so reading it waits until
        ' requests can be served.
        Server.StandardOutput.ReadLine()
        ' Set for the test process, so the program's downloads go through the local server.
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & Port & "/")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        IO.Directory.Delete(Ordner, True)
    End Sub
End Class

''' <summary>
''' IClassFixture gives every test of this class the same server, created before the first test and
''' disposed after the last.
''' </summary>
Public Class UpdateTests
    Inherits FensterTest
    Implements IClassFixture(Of UpdateServerStart)

    Private ReadOnly Angebot As String

    Sub New(ByVal Server As UpdateServerStart)
        Angebot = Server.Ordner
        ' The offered files are shared by all tests, so each test starts with an empty folder.
        For Each Datei As String In IO.Directory.GetFiles(Angebot)
            IO.File.Delete(Datei)
        Next
    End Sub

    Private Sub Einstellungen(ByVal LastAutoUpdate As String)
        ' The stored date is written exactly as given, so tests can also pass other formats.
        IO.File.WriteAllText(IO.Path.Combine(Ordner, "BTSettings.xml"), "<Battery-Tool-Settings AutoUpdate=""True"" LastAutoUpdate=""" & LastAutoUpdate & """ />")
    End Sub

    Private Function GespeichertesDatum() As String
        Return XDocument.Load(IO.Path.Combine(Ordner, "BTSettings.xml")).Root.Attribute("LastAutoUpdate").Value
    End Function

    <Fact>
    Public Sub AutomatischePruefungNachDreissigTagen()
        IO.File.WriteAllText(IO.Path.Combine(Angebot, "version.txt"), "V.1.0")
        ' 29 Tage: keine Prüfung
        Einstellungen(Date.Today.AddDays(-29).ToString("dd.MM.yyyy"))
        HauptfensterLaden()
        Assert.Equal(Date.Today.AddDays(-29).ToString("dd.MM.yyyy"), GespeichertesDatum())
        ' Dropping the default instance makes the next load create a new window that runs Load
        ' again.
        Global.Battery_Tool.My.MyProject.Forms.Battery = Nothing
        ' 30 Tage: Prüfung, aktuell, das heutige Datum wird gespeichert
        Einstellungen(Date.Today.AddDays(-30).ToString("dd.MM.yyyy"))
        HauptfensterLaden()
        ' After 30 days the check runs; with no newer version, today is stored.
        Assert.Equal(Date.Today.ToString("dd.MM.yyyy"), GespeichertesDatum())
        ' The downloaded version.txt does not stay in the program folder.
        Assert.False(IO.File.Exists(IO.Path.Combine(Ordner, "version.txt")))
        ' V.1.9 ist älter als V.1.10: kein Update
        Global.Battery_Tool.My.MyProject.Forms.Battery = Nothing
        IO.File.WriteAllText(IO.Path.Combine(Angebot, "version.txt"), "V.1.9")
        Einstellungen(Date.Today.AddDays(-30).ToString("dd.MM.yyyy"))
        ' The version is set on the new default instance before it is shown. As numbers, 9 < 10,
        ' although the text "V.1.9" sorts after "V.1.10".
        Global.Battery_Tool.My.MyProject.Forms.Battery.Version = "V.1.10"
        HauptfensterLaden()
        Assert.Equal(Date.Today.ToString("dd.MM.yyyy"), GespeichertesDatum())
        ' No message at all means no update was offered.
        Assert.Empty(Meldungen.Texte)
    End Sub

    <Fact>
    Public Sub AchtstelligesDatumWirdUmgeschriebenUndGeprueft()
        IO.File.WriteAllText(IO.Path.Combine(Angebot, "version.txt"), "V.1.1")
        ' An eight-digit yyyyMMdd value, old enough to trigger a check; No declines the offered
        ' V.1.1.
        Einstellungen("20200101")
        Meldungen.Antworte(DialogResult.No)
        Dim Fenster As Battery = HauptfensterLaden()
        Assert.Contains("Aktuelle Version: V.1.1", Meldungen.Texte.Single())
        ' The value is rewritten to dd.MM.yyyy and, after No, stays the old date instead of today.
        Assert.Equal("01.01.2020", Fenster.LastAutoUpdate)
    End Sub

    <Fact>
    Public Sub UpdatesSuchenLaedtDieNeueVersion()
        Dim Fenster As Battery = HauptfensterLaden()
        ' aktuell
        IO.File.WriteAllText(IO.Path.Combine(Angebot, "version.txt"), "V.1.0")
        ' The dialog's button checks right away; the answer may arrive later, so the test waits
        ' for the message.
        EinstellungenOeffnen(Fenster).BTNUpdateNow.PerformClick()
        Warten(Function() Meldungen.Texte.Count = 1)
        Assert.StartsWith("Keine Update verfügbar: Es ist kein Update für das Battery-Tool verfügbar!", Meldungen.Texte.Single())
        ' neuer, mit Ja: das Programm beendet sich ohne Rückfrage, update.bat tauscht die Dateien, ausgeführt vom Stand-in für cmd
        IO.File.WriteAllText(IO.Path.Combine(Angebot, "version.txt"), "V.1.1")
        ' New Byte(381000) has 381001 bytes, because the bound is the last index.
        IO.File.WriteAllBytes(IO.Path.Combine(Angebot, "Battery-Tool.exe"), New Byte(381000) {})
        ' COMSPEC names the cmd script in the stubs folder, which Shell starts with "/c" and
        ' update.bat.
        Environment.SetEnvironmentVariable("COMSPEC", IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/cmd")))
        Global.Battery_Tool.My.MyProject.Forms.Einstellungen = Nothing
        ' Yes accepts the offer; the program then closes without asking whether to quit.
        Meldungen.Antworte(DialogResult.Yes)
        EinstellungenOeffnen(Fenster).BTNUpdateNow.PerformClick()
        Warten(Function() Fenster.IsDisposed)
        Assert.True(Fenster.IsDisposed)
        ' The first message is the earlier "no update"; the second is the offer for V.1.1.
        Assert.Equal(2, Meldungen.Texte.Count)
        Assert.Contains("Aktuelle Version: V.1.1", Meldungen.Texte(1))
        ' The script removes update.bat when it is done, which can take up to 10 seconds.
        Warten(Function() Not IO.File.Exists(IO.Path.Combine(Ordner, "update.bat")), 10)
        Assert.False(IO.File.Exists(IO.Path.Combine(Ordner, "update.bat")))
        ' Update.done is left empty, and the new program file has the size that was served.
        Assert.Equal(0, New IO.FileInfo(IO.Path.Combine(Ordner, "Update.done")).Length)
        Assert.Equal(381001, New IO.FileInfo(IO.Path.Combine(Ordner, "Battery-Tool.exe")).Length)
    End Sub

    <Fact>
    Public Sub UnvollstaendigerDownloadFragtNach()
        ' The program reports "V.1" as an incomplete download of version.txt.
        IO.File.WriteAllText(IO.Path.Combine(Angebot, "version.txt"), "V.1")
        Einstellungen("01.01.2020")
        ' Three Yes answers lead to three identical messages, and the stored date does not change.
        Meldungen.Antworte(DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
        HauptfensterLaden()
        Assert.Equal(3, Meldungen.Texte.Count)
        Assert.All(Meldungen.Texte, Sub(Text) Assert.StartsWith("Fehler bei Update Download: Achtung, die Datei: \version.txt wurde nicht vollständig", Text))
        Assert.Equal("01.01.2020", GespeichertesDatum())
    End Sub

    <Fact>
    Public Sub NachDemUpdateErfolgOderFehler()
        ' Update.done makes Load report the finished update in a message box.
        IO.File.WriteAllText(IO.Path.Combine(Ordner, "Update.done"), "")
        ' die Meldung im Load bleibt über drei Sekundentakte offen; sie laufen im Fenster-Thread
        Dim Takte As New List(Of Threading.Thread)
        ' The handler is added through the default instance before it is shown, and it records the
        ' thread of each SysTimer1 tick.
        AddHandler Global.Battery_Tool.My.MyProject.Forms.Battery.SysTimer1.Elapsed, Sub() Takte.Add(Threading.Thread.CurrentThread)
        ' The message is answered only after three ticks, so the ticks run while the box from Load
        ' is still open.
        Meldungen.Bereit = Function() Takte.Count >= 3
        HauptfensterLaden()
        ' Every tick ran on the test thread, which is the window's thread.
        Assert.All(Takte, Sub(Takt) Assert.Same(Threading.Thread.CurrentThread, Takt))
        Assert.Equal("Battery-Tool: Update auf neue Version V.1.0 erfolgreich beendet", Meldungen.Texte.Single())
        Assert.False(IO.File.Exists(IO.Path.Combine(Ordner, "Update.done")))
        Global.Battery_Tool.My.MyProject.Forms.Battery = Nothing
        ' die neue Version blieb liegen
        IO.File.WriteAllText(IO.Path.Combine(Ordner, "Update.done"), "")
        ' A leftover Battery-Tool-update.exe next to Update.done makes Load report a failed
        ' update, and the leftover file is removed.
        IO.File.WriteAllText(IO.Path.Combine(Ordner, "Battery-Tool-update.exe"), "")
        HauptfensterLaden()
        Assert.StartsWith("Battery-Tool: Achtung! Das letzte Update wurde leider nicht erfolgreich abgeschlossen!", Meldungen.Texte.Last())
        Assert.False(IO.File.Exists(IO.Path.Combine(Ordner, "Battery-Tool-update.exe")))
    End Sub
End Class
