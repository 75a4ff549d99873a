Imports System.Xml.Linq

Public Class EinstellungenTests
    Inherits FensterTest

    <Fact>
    Public Sub DialogZeigtWerteUndSperrtHauptfenster()
        Dim Fenster As Battery = HauptfensterLaden()
        ' Set in the main window before opening: the dialog copies the window's values when it
        ' opens.
        Fenster.TBprozent.Text = "20"
        Dim Dialog As Einstellungen = EinstellungenOeffnen(Fenster)
        Assert.Equal("20", Dialog.TBprozent.Text)
        ' The defaults are 3 seconds for the warning tone and 75 % for the blue icon.
        Assert.Equal("3", Dialog.TBsec.Text)
        Assert.Equal("75", Dialog.TBiconblau.Text)
        ' The log button is hidden by default; LogSchreibtStatuszeilen has to make it visible.
        Assert.False(Dialog.BTNLog.Visible)
        ' The open dialog disables the main window, and closing it enables the window again.
        Assert.False(Fenster.Enabled)
        Dialog.BTNclose.PerformClick()
        Assert.True(Fenster.Enabled)
        ' Opening and closing raised no message box.
        Assert.Empty(Meldungen.Texte)
        ' ohne Run-Schlüssel öffnet er ebenso, Autostart aus
        IO.Directory.Move(RunSchluessel, RunSchluessel & "-weg")
        Try
            ' Setting a My.Forms entry to Nothing disposes that default instance, so the next
            ' access builds a fresh dialog whose Load runs again.
            Global.Battery_Tool.My.MyProject.Forms.Einstellungen = Nothing
            Dialog = EinstellungenOeffnen(Fenster)
            Assert.True(Dialog.Visible)
            Assert.False(Dialog.CBAutostart.Checked)
        Finally
            IO.Directory.Move(RunSchluessel & "-weg", RunSchluessel)
        End Try
    End Sub

    <Fact>
    Public Sub SpeichernSchreibtDieDateiUndGiltBeimNaechstenStart()
        Dim Dialog As Einstellungen = EinstellungenOeffnen(HauptfensterLaden())
        Dialog.TBprozent.Text = "30"
        Dialog.TBsec.Text = "10"
        Dialog.TBiconblau.Text = "80"
        Dialog.TBicongelb.Text = "40"
        Dialog.TBiconrot.Text = "10"
        ' In the dialog a checked CBTrayIcon is stored as NoIcon True, and a checked CBhide is
        ' stored as NoGUI True.
        Dialog.CBTrayIcon.Checked = True
        Dialog.CBhide.Checked = True
        Dialog.BTNsichern.PerformClick()
        ' Saving confirms with a message, which the helper answers with OK by default.
        Assert.Equal("Battery-Tool: Einstellungen wurden gespeichert", Meldungen.Texte.Last())
        ' The file lies in the folder given to the window through Verzeichnis.
        Dim Wurzel As XElement = XDocument.Load(IO.Path.Combine(Ordner, "BTSettings.xml")).Root
        Assert.Equal("Battery-Tool-Settings", Wurzel.Name.LocalName)
        ' The warning time is stored in seconds, "10", not as the interval in milliseconds.
        ' AutoUpdate keeps its default of False.
        Assert.Equal({"30", "10", "True", "True", "80", "40", "10", "False"},
                     {"Prozent", "WarnTonTime", "NoGUI", "NoIcon", "IconBlau", "IconGelb", "IconRot", "AutoUpdate"}.Select(Function(Name) Wurzel.Attribute(Name).Value).ToArray())
        ' der nächste Start
        Dialog.BTNclose.PerformClick()
        ' Both default instances are dropped, so a fresh Battery reads the saved file in its Load.
        Global.Battery_Tool.My.MyProject.Forms.Einstellungen = Nothing
        Global.Battery_Tool.My.MyProject.Forms.Battery = Nothing
        Dim Fenster As Battery = Global.Battery_Tool.My.MyProject.Forms.Battery
        ' Verzeichnis is set before Show because Load reads the settings from that folder.
        Fenster.Verzeichnis = Ordner
        Fenster.Show()
        ' With NoGUI the window hides itself after starting, so the test waits for it to become
        ' invisible.
        Warten(Function() Not Fenster.Visible)
        Assert.False(Fenster.Visible)
        Assert.False(Fenster.NotifyTrayIcon.Visible)
        Assert.Equal("30", Fenster.TBprozent.Text)
        Assert.Equal("10", Fenster.TBsec.Text)
        Assert.Equal(80, Fenster.IconBlauProzent)
        Assert.Equal(40, Fenster.IconGelbProzent)
        Assert.Equal(10, Fenster.IconRotProzent)
    End Sub

    <Fact>
    Public Sub StandardWiederherstellen()
        Dim Fenster As Battery = HauptfensterLaden()
        Dim Dialog As Einstellungen = EinstellungenOeffnen(Fenster)
        Dialog.TBprozent.Text = "30"
        Dialog.TBiconblau.Text = "90"
        Dialog.BTNsichern.PerformClick()
        ' Reset applies the defaults to the main window and also writes them to the file, even
        ' though 30 and 90 had just been saved.
        Dialog.BTNReset.PerformClick()
        ' The defaults are threshold 12, interval 3000 ms, and icon thresholds 75, 50 and 12.
        Assert.Equal({12, 3000, 75, 50, 12}, {Fenster.Prozent, CInt(Fenster.SysTimer3.Interval), Fenster.IconBlauProzent, Fenster.IconGelbProzent, Fenster.IconRotProzent})
        Dim Wurzel As XElement = XDocument.Load(IO.Path.Combine(Ordner, "BTSettings.xml")).Root
        Assert.Equal({"12", "3", "75", "50", "12"}, {"Prozent", "WarnTonTime", "IconBlau", "IconGelb", "IconRot"}.Select(Function(Name) Wurzel.Attribute(Name).Value).ToArray())
    End Sub

    <Fact>
    Public Sub UngueltigeWerteWerdenNichtUebernommen()
        Dim Fenster As Battery = HauptfensterLaden()
        Dim Dialog As Einstellungen = EinstellungenOeffnen(Fenster)
        ' Every value is out of range or not a number: 4 < 5, 61 > 60, 101 > 100, "abc", and 0 for
        ' the red threshold. None of them is taken, and all five stay at their defaults.
        Dialog.TBprozent.Text = "4"
        Dialog.TBsec.Text = "61"
        Dialog.TBiconblau.Text = "101"
        Dialog.TBicongelb.Text = "abc"
        Dialog.TBiconrot.Text = "0"
        Dialog.BTNsichern.PerformClick()
        Assert.Equal({12, 3000, 75, 50, 12}, {Fenster.Prozent, CInt(Fenster.SysTimer3.Interval), Fenster.IconBlauProzent, Fenster.IconGelbProzent, Fenster.IconRotProzent})
        ' Zero seconds is rejected as well, so the interval stays at 3000 ms.
        Dialog.TBsec.Text = "0"
        Dialog.BTNsichern.PerformClick()
        Assert.Equal(3000.0, Fenster.SysTimer3.Interval)
    End Sub

    <Fact>
    Public Sub SymbolSchwellenBleibenGeordnet()
        Dim Dialog As Einstellungen = EinstellungenOeffnen(HauptfensterLaden())
        ' Red 45 is above yellow 50's lower neighbour, and yellow is above blue 40.
        Dialog.TBiconblau.Text = "40"
        Dialog.TBicongelb.Text = "50"
        Dialog.TBiconrot.Text = "45"
        ' Leaving the red field puts the thresholds back in order, each one below the one above:
        ' blue 40, yellow 40 − 1 = 39, red 39 − 1 = 38. Verlassen raises Leave by reflection,
        ' because the field never had the focus.
        Verlassen(Dialog.TBiconrot)
        Assert.Equal({"40", "39", "38"}, {Dialog.TBiconblau.Text, Dialog.TBicongelb.Text, Dialog.TBiconrot.Text})
        ' 120 is out of range, so blue falls back to 75; yellow and red are already below it and
        ' stay as they are.
        Dialog.TBiconblau.Text = "120"
        Verlassen(Dialog.TBiconblau)
        Assert.Equal({"75", "39", "38"}, {Dialog.TBiconblau.Text, Dialog.TBicongelb.Text, Dialog.TBiconrot.Text})
    End Sub

    <Fact>
    Public Sub AutostartWirdEingerichtetUndEntfernt()
        Dim Dialog As Einstellungen = EinstellungenOeffnen(HauptfensterLaden())
        ' Four answers in order: Yes to setting up autostart, OK to its success message, then Yes
        ' and OK for the removal.
        Meldungen.Antworte(DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK)
        Dialog.CBAutostart.Checked = True
        Dim Run As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        ' The value is the program folder, a literal backslash and the file name that
        ' EinstellungenOeffnen created, even under Mono.
        Assert.Equal(Ordner & "\Battery-Tool.exe", Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Run).GetValue("Battery-Tool"))
        ' Index 0 is the question, and index 1 is the success message that follows it.
        Assert.Equal("OK: Autostart wurde erfolgreich eingerichtet", Meldungen.Texte(1))
        Dialog.CBAutostart.Checked = False
        Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Run).GetValue("Battery-Tool"))
        Assert.Equal("OK: Autostart wurde erfolgreich entfernt", Meldungen.Texte(3))
        Assert.False(Dialog.CBAutostart.Checked)
    End Sub

    <Fact>
    Public Sub EigenerAlarmtonImportierenUndLoeschen()
        Dim Fenster As Battery = HauptfensterLaden()
        Dim Dialog As Einstellungen = EinstellungenOeffnen(Fenster)
        Dim Quelle As String = IO.Path.Combine(Ordner, "quelle")
        IO.Directory.CreateDirectory(Quelle)
        ' A file with the .mp3 extension but text content, next to a real WAV copied from the
        ' source tree four folders above the test output.
        IO.File.WriteAllText(Quelle & "/ton.mp3", "kein wav")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src/Resources/notify.wav"), Quelle & "/ton.wav")
        ' nur .wav
        Meldungen.Dateien.Enqueue(Quelle & "/ton.mp3")
        Dialog.BTNordner.PerformClick()
        Assert.Equal("Falscher Dateityp!: Die angegebene Datei kann nicht importiert werden!", Meldungen.Texte.Single())
        ' After the rejected file, the import button stays disabled.
        Assert.False(Dialog.BTNalarmtonimport.Enabled)
        ' importieren
        Meldungen.Dateien.Enqueue(Quelle & "/ton.wav")
        Dialog.BTNordner.PerformClick()
        ' Importing copies the tone to alarm.wav in the program folder and sets UserAlarm in the
        ' main window.
        Dialog.BTNalarmtonimport.PerformClick()
        Assert.True(IO.File.Exists(IO.Path.Combine(Ordner, "alarm.wav")))
        Assert.True(Fenster.UserAlarm)
        ' das Hauptfenster spielt den eigenen Ton
        Fenster.TBsec.Text = "1"
        Fenster.CBtestton.Checked = True
        Warten(Function() Fenster.TBsec.BackColor = Color.OrangeRed)
        Assert.True(Fenster.UserAlarm)
        ' The player now points at a file that exists, the imported tone.
        Assert.True(IO.File.Exists(Fenster.mediasoundplayer.SoundLocation))
        Fenster.CBtestton.Checked = False
        ' der Dialog sieht ihn beim nächsten Öffnen, und nie wird über ihn importiert
        Dialog.BTNclose.PerformClick()
        ' The dialog is dropped so that the next opening runs its Load and looks for alarm.wav
        ' again.
        Global.Battery_Tool.My.MyProject.Forms.Einstellungen = Nothing
        Dialog = EinstellungenOeffnen(Fenster)
        ' With alarm.wav present, the dialog shows this notice instead of a path.
        Assert.Equal("Benutzer Alarmton vorhanden!", Dialog.TBAlarmTon.Text)
        Dialog.TBAlarmTon.Text = Quelle & "/ton.wav"
        Dialog.BTNalarmtonimport.PerformClick()
        Assert.Contains("Achtung es ist noch ein Alarmton vorhanden!", Meldungen.Texte.Last())
        ' löschen
        Dialog.BTNAlarmTonDel.PerformClick()
        Assert.False(IO.File.Exists(IO.Path.Combine(Ordner, "alarm.wav")))
        Assert.False(Fenster.UserAlarm)
    End Sub

    <Fact>
    Public Sub LogSchreibtStatuszeilen()
        Akku(57, 1)
        Dim Fenster As Battery = HauptfensterLaden()
        Dim Dialog As Einstellungen = EinstellungenOeffnen(Fenster)
        ' The button is hidden by default, so the test shows it before clicking.
        Dialog.BTNLog.Visible = True
        Dialog.BTNLog.PerformClick()
        ' The click switches logging on in the main window and hides the dialog.
        Assert.True(Fenster.LogDatei)
        Assert.False(Dialog.Visible)
        Dim Log As String = IO.Path.Combine(Ordner, "BTLog.txt")
        ' Status lines are written by the window's timer, so the test waits up to 12 seconds for
        ' the first one.
        Warten(Function() IO.File.Exists(Log) AndAlso IO.File.ReadAllText(Log).Contains("Batterie:"), 12)
        ' A line holds the charge, the mains text, the threshold, the seconds and the alarm state;
        ' here that is 57 % on mains with the defaults 12 and 3.
        Assert.Contains(" Batterie:57 Netz/Akku:Netzkabel angeschlossen Prozent:12 Sec:3 AlarmOn:False", IO.File.ReadAllText(Log))
        ' The line also names the running process.
        Assert.Contains(Process.GetCurrentProcess().ProcessName, IO.File.ReadAllText(Log))
        Assert.Empty(Meldungen.Texte)
    End Sub
End Class
