''' <summary>
''' Tests the main window Battery through a power-supply folder that Akku writes and points
''' POWER_SUPPLY_DIR at, so charge and mains state can change while a test runs. Each test writes
''' the charge first and then loads the window's default instance with HauptfensterLaden, so the
''' first timer tick already reads the test values. It then waits with TaktAbwarten or Warten, which
''' pump window messages, and checks labels, colours, the tray icon and timer intervals. Message
''' boxes raised along the way are answered by the Meldungen helper from a queue filled before the
''' click that raises them.
''' </summary>
Public Class BatteryTests
    Inherits FensterTest

    <Fact>
    Public Sub AkkuUnterDerSchwelleGibtAlarm()
        ' A charge of 8 with the mains offline is below the threshold, which starts at 12 (see
        ' SchwelleUndIntervallNurImGueltigenBereich).
        Akku(8, 0)
        Dim Fenster As Battery = HauptfensterLaden()
        ' One second makes SysTimer3 tick every 1000 ms, so the warning colour shows well inside
        ' Warten's five seconds.
        Fenster.TBsec.Text = "1"
        TaktAbwarten(Fenster, 8)
        Assert.Equal("Akku-Betrieb", Fenster.LBLSpgver.Text)
        Assert.Equal(Color.OrangeRed, Fenster.TBprozent.BackColor)
        ' Red (220, 0, 0) is the icon colour for charges of 12 and below, as
        ' SymbolWechseltAnDenSchwellen shows.
        Assert.Equal(Color.FromArgb(220, 0, 0), Farbe(Fenster.NotifyTrayIcon.Icon))
        Assert.Equal(Color.FromArgb(220, 0, 0), Farbe(Fenster.Icon))
        Assert.Equal("Battery-Tool - Batteriestatus: 8 %", Fenster.NotifyTrayIcon.Text)
        ' The progress bar takes the charge as a plain percent value.
        Assert.Equal(8, Fenster.ProgressBar1.Value)
        ' der Warnton (SysTimer3) färbt das Sekundenfeld
        Warten(Function() Fenster.TBsec.BackColor = Color.OrangeRed)
        Assert.Equal(Color.OrangeRed, Fenster.TBsec.BackColor)
        ' Netzkabel angeschlossen: der Alarm endet
        Akku(8, 1)
        Warten(Function() Fenster.TBsec.BackColor <> Color.OrangeRed)
        Assert.NotEqual(Color.OrangeRed, Fenster.TBprozent.BackColor)
        Assert.NotEqual(Color.OrangeRed, Fenster.TBsec.BackColor)
    End Sub

    <Fact>
    Public Sub NetzkabelZeigtLadenOhneAlarm()
        ' On mains at 80 % nothing is below the threshold, so any alarm colour would be an error.
        Akku(80, 1)
        Dim Fenster As Battery = HauptfensterLaden()
        Fenster.TBsec.Text = "1"
        TaktAbwarten(Fenster, 80)
        ' A condition that is never true turns Warten into a plain 1.2-second wait. That is longer
        ' than the one-second warning interval, so a wrongly started alarm would have coloured
        ' TBsec by now.
        Warten(Function() False, 1.2)
        Assert.Equal("Netzkabel angeschlossen", Fenster.LBLSpgver.Text)
        ' Grey (128, 128, 128) is the charging colour; at 80 % on battery the icon would be green.
        Assert.Equal(Color.FromArgb(128, 128, 128), Farbe(Fenster.NotifyTrayIcon.Icon))
        Assert.NotEqual(Color.OrangeRed, Fenster.TBprozent.BackColor)
        Assert.NotEqual(Color.OrangeRed, Fenster.TBsec.BackColor)
    End Sub

    <Fact>
    Public Sub SymbolWechseltAnDenSchwellen()
        Akku(76, 0)
        Dim Fenster As Battery = HauptfensterLaden()
        ' The pairs sit on both sides of each boundary: above 75 is green, 51 to 75 is blue, 13 to
        ' 50 is yellow, and 12 and below is red. For example, 50 and 13 are both yellow, and 12
        ' turns red.
        Dim Erwartet As New Dictionary(Of Integer, Color) From {
            {76, Color.FromArgb(0, 160, 0)}, {75, Color.FromArgb(0, 0, 220)}, {51, Color.FromArgb(0, 0, 220)},
            {50, Color.FromArgb(240, 220, 0)}, {13, Color.FromArgb(240, 220, 0)}, {12, Color.FromArgb(220, 0, 0)}}
        For Each Ladung As Integer In Erwartet.Keys
            Akku(Ladung, 0)
            ' The label shows the charge first, and the extra tick lets the icon be redrawn before
            ' its pixel is sampled.
            TaktAbwarten(Fenster, Ladung)
            Assert.Equal(Erwartet(Ladung), Farbe(Fenster.NotifyTrayIcon.Icon))
        Next
    End Sub

    <Fact>
    Public Sub SchwelleUndIntervallNurImGueltigenBereich()
        Dim Fenster As Battery = HauptfensterLaden()
        ' The threshold must lie in 5..100; after either 4 or 101, Prozent reads 12.
        For Each Eingabe As String In {"4", "101"}
            Fenster.TBprozent.Text = Eingabe
            Assert.Equal(12, Fenster.Prozent)
        Next
        ' Both bounds, 5 and 100, are accepted.
        Fenster.TBprozent.Text = "5"
        Assert.Equal(5, Fenster.Prozent)
        Fenster.TBprozent.Text = "100"
        Assert.Equal(100, Fenster.Prozent)
        ' The warning interval must lie in 1..60 seconds; 0 and 61 leave 3000 ms, the three-second
        ' default.
        For Each Eingabe As String In {"0", "61"}
            Fenster.TBsec.Text = Eingabe
            Assert.Equal(3000.0, Fenster.SysTimer3.Interval)
        Next
        Fenster.TBsec.Text = "60"
        ' Seconds become milliseconds: 60 gives 60000.
        Assert.Equal(60000.0, Fenster.SysTimer3.Interval)
        ' der Schieber
        Fenster.TrackBarprozent.Value = 40
        ' OnScroll is protected and is called by reflection. Setting Value alone raises only
        ' ValueChanged, not Scroll, which is what a user's drag raises.
        GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Fenster.TrackBarprozent, {EventArgs.Empty})
        Assert.Equal(40, Fenster.Prozent)
        ' The slider value is copied both to Prozent and to the text field.
        Assert.Equal("40", Fenster.TBprozent.Text)
    End Sub

    <Fact>
    Public Sub AlarmtonTestenSpieltUndFaerbt()
        ' The window is on mains at 80 %, so the only source of an alarm here is the test
        ' checkbox.
        Akku(80, 1)
        Dim Fenster As Battery = HauptfensterLaden()
        Fenster.TBsec.Text = "1"
        Fenster.CBtestton.Checked = True
        ' Checking the box colours it at once, before any tone has played.
        Assert.Equal(Color.OrangeRed, Fenster.CBtestton.BackColor)
        Warten(Function() Fenster.TBsec.BackColor = Color.OrangeRed)
        Assert.Equal(Color.OrangeRed, Fenster.TBsec.BackColor)
        ' Unchecking ends both the colouring and the tone loop.
        Fenster.CBtestton.Checked = False
        Assert.NotEqual(Color.OrangeRed, Fenster.CBtestton.BackColor)
        Warten(Function() Fenster.TBsec.BackColor <> Color.OrangeRed)
        Assert.NotEqual(Color.OrangeRed, Fenster.TBsec.BackColor)
    End Sub

    <Fact>
    Public Sub TraySymbolAnUndAus()
        Dim Fenster As Battery = HauptfensterLaden()
        ' In the main window, CBTrayIcon switches NotifyTrayIcon.Visible directly in both
        ' directions.
        Fenster.CBTrayIcon.Checked = False
        Assert.False(Fenster.NotifyTrayIcon.Visible)
        Fenster.CBTrayIcon.Checked = True
        Assert.True(Fenster.NotifyTrayIcon.Visible)
        ' The tray menu's hide entry also unchecks CBTrayIcon, so the two stay in step.
        Fenster.VersteckenToolStripMenuItem.PerformClick()
        Assert.False(Fenster.NotifyTrayIcon.Visible)
        Assert.False(Fenster.CBTrayIcon.Checked)
        ' bei verstecktem Fenster erst nach der Warnung
        Fenster.CBTrayIcon.Checked = True
        ' With the window hidden, removing the tray icon as well would leave nothing to click, so
        ' a warning is shown first.
        Fenster.Hide()
        ' Cancel is queued before the click, because PerformClick blocks in the message box until
        ' the helper's timer answers it.
        Meldungen.Antworte(DialogResult.Cancel)
        Fenster.VersteckenToolStripMenuItem.PerformClick()
        ' Exactly one message came up, and after Cancel the icon stays visible.
        Assert.StartsWith("Warnung: ", Meldungen.Texte.Single())
        Assert.True(Fenster.NotifyTrayIcon.Visible)
    End Sub

    <Fact>
    Public Sub FensterAusblendenUndAnzeigen()
        Dim Fenster As Battery = HauptfensterLaden()
        ' The button and the tray menu entries show and hide the same window.
        Fenster.BTNAusblenden.PerformClick()
        Assert.False(Fenster.Visible)
        Fenster.FensterAnzeigenToolStripMenuItem.PerformClick()
        Assert.True(Fenster.Visible)
        Fenster.FensterAusblendenToolStripMenuItem.PerformClick()
        Assert.False(Fenster.Visible)
        Fenster.Show()
        ' ohne Tray-Symbol erst nach der Warnung
        Fenster.CBTrayIcon.Checked = False
        Meldungen.Antworte(DialogResult.Cancel, DialogResult.OK)
        Fenster.FensterAusblendenToolStripMenuItem.PerformClick()
        Assert.True(Fenster.Visible)
        Fenster.BTNAusblenden.PerformClick()
        Assert.False(Fenster.Visible)
        Assert.Equal(2, Meldungen.Texte.Count)
    End Sub

    <Fact>
    Public Sub TonAusSenktDieSchwelleNurImAlarm()
        ' At 50 % on battery there is no alarm, so switching the tone off must not touch the
        ' threshold.
        Akku(50, 0)
        Dim Fenster As Battery = HauptfensterLaden()
        TaktAbwarten(Fenster, 50)
        Fenster.TonAusToolStripMenuItem.PerformClick()
        Assert.Equal(12, Fenster.Prozent)
        ' At 12 % the charge equals the threshold, which counts as an alarm.
        Akku(12, 0)
        TaktAbwarten(Fenster, 12)
        ' During an alarm, Ton aus lowers the threshold from 12 to 10, two below, and shows the
        ' new value in the text field.
        Fenster.TonAusToolStripMenuItem.PerformClick()
        Assert.Equal(10, Fenster.Prozent)
        Assert.Equal("10", Fenster.TBprozent.Text)
    End Sub
End Class
