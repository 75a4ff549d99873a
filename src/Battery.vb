Imports System.IO
Imports System.Xml
Imports System.Text

''' <summary>
''' Monitors the battery charge, shows it in the window and tray icon, sounds an alarm when running
''' on battery at or below a threshold, and can update itself by downloading a newer executable.
''' Load sets defaults, overrides them from BTSettings.xml through XMLReader, then runs
''' FBAutoUpdate, which needs the AutoUpdate and LastAutoUpdate values just read. SysTimer1 polls
''' the power status and sets AlarmOn. SysTimer3, on its own interval, plays or stops the sound
''' depending on AlarmOn and the test checkbox. The update path downloads a version file and then
''' the exe, hands off to a generated batch file, and on the next start reports the result from the
''' Update.done marker.
''' </summary>
Public Class Battery
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared by every SysTimer3 tick; each tick sets either SoundLocation or Stream before calling
    ''' Play.
    ''' </summary>
    Friend WithEvents mediasoundplayer As New System.Media.SoundPlayer()
    ''' <summary>
    ''' Handoff between the timers: SysTimer1 sets it each tick, SysTimer3 reads it to decide
    ''' whether to play.
    ''' </summary>
    Dim AlarmOn As Boolean = False
    ''' <summary>
    ''' Holds the charge percent as text; comparisons with numbers rely on implicit conversion.
    ''' </summary>
    Dim Batteriestatus As String
    ''' <summary>
    ''' Counts SysTimer1 ticks since the last log write; LogDat sets it back to zero.
    ''' </summary>
    Dim AktualCounter As Integer = 0
    ''' <summary>
    ''' Result flag of the download and update steps; FBAutoUpdate reads it after FBDateiDownloaden
    ''' returns.
    ''' </summary>
    Dim Fehler As Boolean
    Dim SpgVersorgung As String
    ''' <summary>
    ''' Read from the settings; Shown hides the window when it is set, and XMLWriter saves it back.
    ''' </summary>
    Dim NoGUI As Boolean = False
    Dim NoTrayIcon As Boolean = False
    ''' <summary>
    ''' Base address to which WebDateiname is appended for downloads, also opened in the browser
    ''' when a download keeps failing.
    ''' </summary>
    Dim WebURL As String = "http://update.renvenor.example/battery/tool"
    ''' <summary>
    ''' Dateiname, WebDateiname and Dateigroesse are the parameters of FBDateiDownloaden and must be
    ''' set by the caller right before each call.
    ''' </summary>
    Dim Dateiname As String
    Dim WebDateiname As String
    Dim Dateigroesse As Integer
    ''' <summary>
    ''' Marks a check started by the user: it bypasses the 30-day wait and enables error and "no
    ''' update" messages.
    ''' </summary>
    Dim UpdateNow As Boolean
    ''' <summary>
    ''' Set just before the update closes the form, so FormClosing skips the confirmation.
    ''' </summary>
    Dim UpdateBeenden As Boolean
    Public AutoUpdate As Boolean
    Public LogDatei As Boolean = False
    Public LogProc As Boolean = False
    ''' <summary>
    ''' Icon band limits used by SysTimer1 (red, yellow, blue), each accepted from the XML only
    ''' within 5 to 100.
    ''' </summary>
    Public IconRotProzent As Integer = 12
    Public IconGelbProzent As Integer = 50
    Public IconBlauProzent As Integer = 75
    ''' <summary>
    ''' Text from the XML, either an 8-character compact form or a dotted date; FBAutoUpdate
    ''' normalises it before CDate.
    ''' </summary>
    Public LastAutoUpdate As String
    ''' <summary>
    ''' Alarm threshold in percent, kept within 5 to 100 by the text box, slider and XML reader.
    ''' </summary>
    Public Prozent As Integer = 12
    ''' <summary>
    ''' Public request flag for a manual update check; SysTimer1 turns it into UpdateNow on its next
    ''' tick.
    ''' </summary>
    Public RunUpdateNow As Boolean
    ''' <summary>
    ''' Folder of the executable; every settings, log, sound and update file is built from it.
    ''' </summary>
    Public Verzeichnis As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' True when Update.done existed at startup, meaning an update has just been applied.
    ''' </summary>
    Public UpdateDone As Boolean
    ''' <summary>
    ''' True when alarm.wav exists; SysTimer3 falls back to the built-in sound and clears this if
    ''' playing it fails.
    ''' </summary>
    Public UserAlarm As Boolean = False
    ''' <summary>
    ''' Form "V.major.minor"; FBAutoUpdate strips the two-character "V." prefix to compare it as
    ''' System.Version.
    ''' </summary>
    Public Version As String = "V." + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString
    Public Build As String = " (Build: " + My.Application.Info.Version.Build.ToString + "-" + My.Application.Info.Version.Revision.ToString + ")"

    Sub New()
        InitializeComponent()
        ' Fenster-Handle gleich anlegen: so laufen die Timer-Ticks (SynchronizingObject = Me) auch während einer Meldung im Load im Fenster-Thread
        CreateHandle()
    End Sub

    ''' <summary>
    ''' Order matters: defaults first, then the file-based flags, then XMLReader overriding
    ''' defaults, then the controls synced to the loaded values, and the update check last.
    ''' </summary>
    Private Sub batt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterToScreen()

        ' Form beschriftung
        Me.Text = "Battery Tool " + Version + " by Renvenor"
        LBLVersion.Text = Version
        LBLVersion.TextAlign = Drawing.ContentAlignment.MiddleCenter

        ' klassische vorbelegung
        SysTimer3.Interval = 3000
        ' Stays the default when the settings file cannot be read, because XMLReader then skips
        ' setting this checkbox.
        CBTrayIcon.Checked = True
        NotifyTrayIcon.Visible = True
        ' Placeholder texts until the first SysTimer1 tick fills them.
        LBLBattStat.Text = "Batteriestatus:    %"
        LBLWarnung.Text = "Warnung bei " & Prozent & " %"
        LBLSpgver.Text = "bitte warten...."

        ' Sound default auswahl
        If File.Exists(Verzeichnis & "\alarm.wav") Then UserAlarm = True

        ' ist Update auf sein Sound geladen und alle Einstellungen vorgenommen kann das Update.done gelöscht werden
        If File.Exists(Verzeichnis & "\Update.done") Then UpdateDone = True

        ' die ComputerDaten und Einstellungen aus der xml einlesen und wenn nicht vorhanden erstellen
        XMLReader()
        ' Setting the text fires TBprozent_TextChanged, which writes the same value back into
        ' Prozent.
        TBprozent.Text = Prozent
        TrackBarprozent.Value = Prozent
        ' Interval in milliseconds shown as seconds, e.g. 3000 becomes 3; the TextChanged handler
        ' then sets the interval back to 3000.
        TBsec.Text = SysTimer3.Interval / 1000
        ' Shows full until the first tick sets the real charge.
        ProgressBar1.Value = 100

        ' Auto update durchführung aktivieren wenn erst die einstellungen eingeklesen wurden
        FBAutoUpdate()

    End Sub

    ''' <summary>
    ''' NoGUI is already set here, because XMLReader ran during Load.
    ''' </summary>
    Private Sub Battery_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' ist NoGUI in den Einstellungen gesetzt, wird das Form ausgeblendet
        If NoGUI = True Then Me.Visible = False
    End Sub

    Private Sub Battery_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Only a user close without a pending update asks for confirmation; other close reasons
        ' just remove the tray icon.
        If e.CloseReason = CloseReason.UserClosing And Not UpdateBeenden Then
            ' MsgBox zum beenden des Programms
            If MsgBox("Möchten Sie das Battery-Tool beenden ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Battery-Tool beenden") = MsgBoxResult.No Then
                ' Cancelling keeps the process running with its tray icon still visible.
                e.Cancel = True
            Else
                ' Removing the icon before exit keeps it from lingering in the tray.
                NotifyTrayIcon.Visible = False
            End If
        Else
            ' beim Beenden das Tray-Icon ausblenden
            NotifyTrayIcon.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Only warns when the tray icon is off, since hiding the window then leaves no way back into
    ''' the program.
    ''' </summary>
    Private Sub BTNAusblenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNAusblenden.Click
        ' MsgBox zum ausblenden des Programms
        If CBTrayIcon.Checked = False Then
            If MsgBox("Wird das Tray-Icon nicht angezeigt und das Tool ausgeblendet, kann das Battery-Tool nur noch über den Taskmanager beendet werden!", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Warnung") = MsgBoxResult.Ok Then
                Me.Hide() ' Programmfenster ausblenden und nur im Tray anzeigen; kann nur über den Taskmanager beendet werden
            End If
        Else
            Me.Hide() ' Programmfenster ausblenden und nur im Tray anzeigen; kann nur über den Taskmanager beendet werden
        End If
    End Sub

    ''' <summary>
    ''' Goes through Battery_FormClosing, which asks for confirmation.
    ''' </summary>
    Private Sub BTNclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNclose.Click
        Me.Close() ' Programm beenden
    End Sub

    Private Sub BTNeinstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNeinstellungen.Click
        ' ...Box Einstellungen ...
        Einstellungen.Show()

    End Sub

    Private Sub BTNhelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNhelp.Click
        ' ...Box Info....
        AboutBox.Show()
    End Sub

    ''' <summary>
    ''' SysTimer3 also plays the sound while this box is checked, regardless of AlarmOn.
    ''' </summary>
    Private Sub CBtestton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBtestton.CheckedChanged
        If CBtestton.Checked Then
            CBtestton.BackColor = Drawing.Color.OrangeRed
        Else
            ' Clearing the colour and re-enabling visual styles restores the default look of the
            ' checkbox.
            CBtestton.BackColor = Drawing.Color.Empty
            CBtestton.UseVisualStyleBackColor = True
        End If
    End Sub

    ''' <summary>
    ''' XMLWriter saves the negation of this checkbox as NoIcon.
    ''' </summary>
    Private Sub CBTrayIcon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBTrayIcon.CheckedChanged
        If CBTrayIcon.Checked Then
            NotifyTrayIcon.Visible = True
        Else
            NotifyTrayIcon.Visible = False
        End If
    End Sub

    Private Sub BeendenToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click

        Me.Close() ' Programm beenden

    End Sub

    ''' <summary>
    ''' Clearing NoGUI means the next XMLWriter call stores the window as visible. Toggling TopMost
    ''' on and off brings the window to the front without pinning it there.
    ''' </summary>
    Private Sub NotifyTrayIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyTrayIcon.MouseDoubleClick
        NoGUI = False
        Me.Show()
        Me.Focus()
        Me.TopMost = True
        Me.TopMost = False
    End Sub

    Private Sub TonAusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TonAusToolStripMenuItem.Click
        ' Lowers the threshold by 2 only while the alarm condition holds. For example, with
        ' Prozent 12 and a charge of 11, Prozent becomes 10; on the next SysTimer1 tick 11 <= 10
        ' fails and the alarm stops.
        If Prozent > 5 And Batteriestatus <= Prozent Then
            Prozent -= 2
            TBprozent.Text = Prozent
        End If
    End Sub

    Private Sub VersteckenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersteckenToolStripMenuItem.Click
        ' wenn kein Fenster sichtbar ist hinwies ausgeben
        If Not Me.Visible Then
            If MsgBox("Wird das Tool nicht angezeigt und das Tray-Icon ausgeblendet, kann das Battery-Tool nur noch über den Taskmanager beendet werden!", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Warnung") = MsgBoxResult.Ok Then
                NotifyTrayIcon.Visible = False
                CBTrayIcon.Checked = False
            End If
        Else

            ' TrayIcon ausblenden
            NotifyTrayIcon.Visible = False
            ' Unchecking also fires CBTrayIcon_CheckedChanged, keeping icon and checkbox in step.
            CBTrayIcon.Checked = False

        End If
    End Sub

    ''' <summary>
    ''' Same restore sequence as the tray double-click.
    ''' </summary>
    Private Sub AnzeigenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FensterAnzeigenToolStripMenuItem.Click
        NoGUI = False
        Me.Show()
        Me.Focus()
        Me.TopMost = True
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' Same rule as BTNAusblenden: the warning is shown only when no tray icon remains.
    ''' </summary>
    Private Sub FensterAusblendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FensterAusblendenToolStripMenuItem.Click
        ' MsgBox zum ausblenden des Programms

        If CBTrayIcon.Checked = False Then
            If MsgBox("Wird das Tray-Icon nicht angezeigt und das Tool ausgeblendet, kann das Battery-Tool nur noch über den Taskmanager beendet werden!", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Warnung") = MsgBoxResult.Ok Then
                Me.Hide() ' Programmfenster ausblenden und nur im Tray anzeigen; kann nur über den Taskmanager beendet werden
            End If
        Else

            Me.Hide() ' Programmfenster ausblenden und nur im Tray anzeigen; kann nur über den Taskmanager beendet werden

        End If

    End Sub

    ''' <summary>
    ''' Runs a version check when auto-update is on and no update was just applied, or when forced
    ''' by UpdateNow. Otherwise, if an update was just applied, it reports the result through
    ''' FBUpdateDone.
    ''' </summary>
    Public Sub FBAutoUpdate()
        Try
            ' wenn Autoupdate aktiviert ist und das Updatefile.done exestiert wird nicht ausgeführt
            If (AutoUpdate = True And UpdateDone = False) Or UpdateNow = True Then
                Dim Diff As Long
                Dim LastAutoUpdateSplit(2) As String

                'das Datum der letzten Aktualisierung umformatieren
                Try
                    ' Compact values shorter than 10 characters are reordered: an 8-character
                    ' value abcdefgh becomes gh.ef.abcd. A missing value (Nothing) or a too-short
                    ' one throws, and the catch substitutes a distant past date.
                    If LastAutoUpdate.Length < 10 Then
                        LastAutoUpdateSplit(0) = LastAutoUpdate.Remove(0, 6)
                        LastAutoUpdateSplit(1) = LastAutoUpdate.Remove(0, 4).Remove(2, 2)
                        LastAutoUpdateSplit(2) = LastAutoUpdate.Remove(4, 4)
                        LastAutoUpdate = LastAutoUpdateSplit(0) & "." & LastAutoUpdateSplit(1) & "." & LastAutoUpdateSplit(2)
                    End If
                Catch
                    ' Lies far enough back that Diff is at least 30, so a check follows.
                    LastAutoUpdate = "01.01.1990"
                End Try

                ' Day count since the last check; 30 or more triggers the download of the version
                ' file.
                Diff = DateDiff("d", CDate(LastAutoUpdate), Date.Today)
                ' wenn seit dem Check 30 Tage oder älter dann Version prüfung
                If Diff >= 30 Or UpdateNow = True Then
                    Dim AktuelleVersion As String

                    ' The version file must be at least 5 bytes long, e.g. "V.1.2", or it counts
                    ' as incomplete.
                    Dateiname = "\version.txt"
                    WebDateiname = "/version.txt"
                    Dateigroesse = 5

                    ' funktion Datei download
                    FBDateiDownloaden()

                    ' The version is read only after a download that set Fehler to False.
                    If File.Exists(Verzeichnis & Dateiname) And Fehler = False Then
                        AktuelleVersion = My.Computer.FileSystem.ReadAllText(Verzeichnis & Dateiname)
                        'wenn Datei vorhanden dann version auslesen
                        If New System.Version(Me.Version.Remove(0, 2)) < New System.Version(AktuelleVersion.Remove(0, 2)) Then
                            ' When the user declines, LastAutoUpdate is not stamped, so the prompt
                            ' returns on the next start.
                            If MsgBox("Achtung Ihre Version von Battery-Tool ist veraltet!" + VbCrLf + " " + VbCrLf + "Aktuelle Version: " + AktuelleVersion + VbCrLf + "Ihre Version: " + Me.Version + VbCrLf + " " + VbCrLf + "Möchten Sie jetzt Ihre Version updaten?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                ' Hidden first because FBUpdateNow ends by closing the form.
                                Me.Hide()
                                ' Update durchführen
                                FBUpdateNow()
                            End If
                        Else
                            If UpdateNow Then
                                MsgBox("Es ist kein Update für das Battery-Tool verfügbar!" + VbCrLf + "Sie besitzen die aktuelle Version: " + Me.Version, vbInformation, "Keine Update verfügbar")
                            End If

                            ' Clearing both flags lets SysTimer1 accept a new manual request
                            ' later.
                            RunUpdateNow = False
                            UpdateNow = False
                            ' Reloading first makes the rewrite carry the stored settings,
                            ' replacing any unsaved values in memory; XMLWriter stamps today's
                            ' date itself.
                            XMLReader()
                            ' Keeps the in-memory date current, so the 30-day wait restarts
                            ' without a restart of the program.
                            LastAutoUpdate = Date.Today
                            XMLWriter()
                        End If
                    End If
                End If

                'datei löschen
                If File.Exists(Verzeichnis & "\version.txt") Then
                    ' version.txt is removed after every check, whether or not it led to an
                    ' update.
                    File.Delete(Verzeichnis & "\version.txt")

                End If
            Else
                ' The applied-update report only runs when no check is due in this call.
                If UpdateDone Then
                    FBUpdateDone()
                End If
            End If
        Catch ex As Exception
            ' Automatic checks fail silently; only a manual check shows the exception text.
            Fehler = True
            If UpdateNow Then
                MsgBox(ex.Message, vbExclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Makes up to three attempts. Each one deletes the old copy, downloads, and accepts the file
    ''' only if it has at least Dateigroesse bytes. A short file sets Fehler and asks: Yes tries
    ''' again, No opens the web page and stops. A download exception ends all attempts with Fehler
    ''' True.
    ''' </summary>
    Public Sub FBDateiDownloaden()
        Try
            For I As Integer = 0 To 2
                ' Datei Löschen
                If File.Exists(Verzeichnis & Dateiname) Then
                    ' Deleting first keeps a stale copy from passing the size check.
                    File.Delete(Verzeichnis & Dateiname)
                End If
                'Datei downloaden
                If Not File.Exists(Verzeichnis & Dateiname) Then
                    My.Computer.Network.DownloadFile(WebURL & WebDateiname, Verzeichnis & Dateiname)
                    'Datei Larenge prüfen
                    If File.Exists(Verzeichnis & Dateiname) Then
                        Dim fi As New FileInfo(Verzeichnis & Dateiname)
                        ' For example, the exe must reach 381000 bytes and version.txt 5 bytes.
                        If fi.Length < Dateigroesse Then
                            Fehler = True
                            If MsgBox("Achtung, die Datei: " + Dateiname + " wurde nicht vollständig heruntergeladen!" + VbCrLf + VbCrLf + "Sollte das Problem auch weiterhin auftreten laden Sie das Update bitte manuell" + VbCrLf + "Möchten Sie es noch einmal Versuchen? <Ja>" + VbCrLf + "oder möchten Sie jetzt die Update Seite aufrufen" + VbCrLf + "und das Update manuell downloaden? <Nein>", MsgBoxStyle.YesNo, "Fehler bei Update Download") = MsgBoxResult.No Then
                                Try
                                    ' Failure to open the page is ignored; Fehler stays True.
                                    System.Diagnostics.Process.Start(WebURL)
                                Catch ex As Exception
                                End Try
                                Exit For
                            End If
                        Else
                            ' The only path that clears Fehler inside the loop.
                            Fehler = False
                            Exit For
                        End If


                    End If
                Else
                    ' Reached when the old file could not be deleted; the loop moves to the next
                    ' attempt.
                    MsgBox("Achtung " + Verzeichnis & Dateiname + " konnte nicht gelöscht werden!", vbExclamation)
                End If
            Next

        Catch ex As Exception
            Fehler = True
            If UpdateNow Then
                MsgBox(ex.Message, vbExclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the new exe beside the running one, then writes and starts a batch file that swaps
    ''' the files after this process has exited. The batch renames the old exe to Update.done, which
    ''' is the marker checked on the next start.
    ''' </summary>
    Public Sub FBUpdateNow()
        Try
            Dim Pfad As String
            Dim VerzeichnisOhneLW As String

            ' Datei Vorbereitung für das Herunterladen der aktuellsten Exe
            Dateiname = "\Battery-Tool-update.exe"
            WebDateiname = "/Battery-Tool.exe"
            Dateigroesse = 381000
            FBDateiDownloaden()

            ' After a failed download both partial files are removed so the next check starts
            ' clean.
            If Fehler Then
                ' wenn Fehler dann Files wieder löschen
                If File.Exists(Verzeichnis & "\version.txt") Then
                    File.Delete(Verzeichnis & "\version.txt")
                End If
                If File.Exists(Verzeichnis & "\Battery-Tool-update.exe") Then
                    File.Delete(Verzeichnis & "\Battery-Tool-update.exe")
                End If

                MsgBox("Achtung Fehler bei Update!", vbCritical, "Fehler!")
                Exit Sub
            End If

            ' Datei löschen
            If File.Exists(Verzeichnis & "\Update.bat") Then
                File.Delete(Verzeichnis & "\Update.bat")
            End If

            ' Symbole vorbereiten für die Updatebatch
            Pfad = Verzeichnis.Remove(3, Verzeichnis.Length - 3)
            VerzeichnisOhneLW = Verzeichnis.Remove(0, 3)

            ' Update-Batch schreiben
            Dim objWriter As New System.IO.StreamWriter(Pfad & VerzeichnisOhneLW & "\update.bat", False)
            objWriter.WriteLine("@echo off")
            objWriter.WriteLine("echo starte Update bitte warten...")
            ' The ping acts as a delay, giving this process time to exit and release the exe
            ' before the renames.
            objWriter.WriteLine("ping localhost -n 5 >nul")
            ' The old exe becomes the Update.done marker, which Load detects and FBUpdateDone
            ' later removes.
            objWriter.WriteLine("ren " + Pfad + """" + VerzeichnisOhneLW + """" + "\Battery-Tool.exe Update.done")
            objWriter.WriteLine("ren " + Pfad + """" + VerzeichnisOhneLW + """" + "\Battery-Tool-update.exe Battery-Tool.exe")
            objWriter.WriteLine("start " + Pfad + """" + VerzeichnisOhneLW + """" + "\Battery-Tool.exe")
            ' The batch deletes itself as its last step.
            objWriter.WriteLine("del " + Pfad + """" + VerzeichnisOhneLW + """" + "\update.bat")

            objWriter.Close()
            Shell(Pfad & VerzeichnisOhneLW & "\update.bat", AppWinStyle.MinimizedFocus)
            ' Set before Close so FormClosing skips the confirmation prompt.
            UpdateBeenden = True
            Me.Close()
        Catch ex As Exception
            Fehler = True
            If UpdateNow Then
                MsgBox(ex.Message, vbExclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the marker and treats the update as successful only if neither the marker nor
    ''' Battery-Tool-update.exe remains. A leftover update exe means the rename in the batch did not
    ''' happen. Version is that of the running, newly started exe.
    ''' </summary>
    Public Sub FBUpdateDone()
        If UpdateDone Then
            ' wenn update.done vorhanden, löscht
            If File.Exists(Verzeichnis & "\Update.done") Then
                File.Delete(Verzeichnis & "\Update.done")
            End If
            If Not File.Exists(Verzeichnis & "\Battery-Tool-update.exe") And Not File.Exists(Verzeichnis & "\Update.done") Then
                MsgBox("Update auf neue Version " + Version + " erfolgreich beendet", vbInformation)
            Else
                ' On failure the leftover files are removed, so the message is not repeated on the
                ' next start.
                MsgBox("Achtung! Das letzte Update wurde leider nicht erfolgreich abgeschlossen!" + VbCrLf + "Bitte beenden Sie das Battery-Tool und starten die Update.bat im Ordner:" + VbCrLf + Verzeichnis, vbCritical)
                If File.Exists(Verzeichnis & "\Battery-Tool-update.exe") Then
                    File.Delete(Verzeichnis & "\Battery-Tool-update.exe")
                End If

                If File.Exists(Verzeichnis & "\Update.done") Then
                    File.Delete(Verzeichnis & "\Update.done")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On its first call per session, appends the names of all running processes once (guarded by
    ''' LogProc). Each call then appends one status line to BTLog.txt.
    ''' </summary>
    Private Sub LogDat()
        Try
            ' Datei welche den Batteriestatus protokolliert
            Dim OSVersion As String = My.Computer.Info.OSFullName & My.Computer.Info.OSVersion
            Dim prc As Process

            If LogProc = False Then
                For Each prc In Process.GetProcesses
                    My.Computer.FileSystem.WriteAllText(Verzeichnis & "\BTLog.txt", VbCrLf + prc.ProcessName, True)
                Next
                LogProc = True
            End If

            ' One line per call, holding the timestamp, charge, power source, threshold, alarm
            ' interval in seconds, alarm and test flags, sound source and OS.
            My.Computer.FileSystem.WriteAllText(Verzeichnis & "\BTLog.txt", VbCrLf & DateTime.Now & " Batterie:" & Batteriestatus & " Netz/Akku:" & SpgVersorgung & " Prozent:" & Prozent & " Sec:" & SysTimer3.Interval / 1000 & " AlarmOn:" & AlarmOn & " TestTon:" & CBtestton.Checked & " UserAlarm:" & UserAlarm & " OS:" & OSVersion, True)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        'nach dem schreiben wieder auf Null
        AktualCounter = 0
    End Sub

    Private Sub TBprozent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBprozent.TextChanged
        Try
            ' Val takes the leading number, so "15%" gives 15 and "abc" gives 0. Values outside 5
            ' to 100 are ignored and the previous Prozent stays.
            If Val(TBprozent.Text) >= 5 And Val(TBprozent.Text) <= 100 Then
                Prozent = Val(TBprozent.Text)
            End If
        Catch
            Prozent = 12
        End Try
    End Sub

    Private Sub TBprozent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBprozent.Leave
        ' Replaces rejected input with the value actually in effect.
        TBprozent.Text = Prozent
    End Sub

    Private Sub TBsec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBsec.TextChanged
        Try
            ' Seconds from 1 to 60 become milliseconds, e.g. "2.5" gives 2500.
            If Val(TBsec.Text) >= 1 And Val(TBsec.Text) <= 60 Then
                SysTimer3.Interval = Val(TBsec.Text) * 1000
            End If
        Catch
            SysTimer3.Interval = 3000
        End Try
    End Sub

    Private Sub TBsec_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBsec.Leave
        TBsec.Text = SysTimer3.Interval / 1000
    End Sub

    ''' <summary>
    ''' Polling tick. It refreshes the charge, power source, alarm state and icons, hands manual
    ''' update requests to FBAutoUpdate, and triggers logging every 10 ticks.
    ''' </summary>
    Private Sub SysTimer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles SysTimer1.Elapsed

        'hochzählen um das aufzeichnen/speichern eines Batteriestatus neuer Wert
        AktualCounter += 1
        'Batterie Status Datum Zeit aufzeichnen und in entsprechendes Feld speichern
        Batteriestatus = System.Windows.Forms.SystemInformation.PowerStatus.BatteryLifePercent * 100
        LBLBattStat.Text = "Batteriestatus: " + Batteriestatus + " %"
        LBLWarnung.Text = "Warnung bei " & Prozent & " %"

        ' ist ein Netzkabel angschlossen??
        If System.Windows.Forms.SystemInformation.PowerStatus.PowerLineStatus = PowerLineStatus.Online Then
            SpgVersorgung = "Netzkabel angeschlossen"
        ElseIf System.Windows.Forms.SystemInformation.PowerStatus.PowerLineStatus = PowerLineStatus.Offline Then
            SpgVersorgung = "Akku-Betrieb"
        Else
            SpgVersorgung = "Unbekannt"
        End If
        LBLSpgver.Text = SpgVersorgung

        ' liegt der Batteriestatus auf oder unter der Warnschwelle und ist kein Netzkabel angeschlossen, wird der Alarm aktiviert und der Prozentfeld-Hintergrund orangerot
        If CInt(Batteriestatus) <= Prozent And Not System.Windows.Forms.SystemInformation.PowerStatus.PowerLineStatus = PowerLineStatus.Online Then
            AlarmOn = True
            TBprozent.BackColor = Drawing.Color.OrangeRed
        Else
            AlarmOn = False
            TBprozent.BackColor = Drawing.Color.Empty
        End If

        ' TrayIcon und Fenster-Icon aktualisieren
        If Batteriestatus < 100 And System.Windows.Forms.SystemInformation.PowerStatus.PowerLineStatus = PowerLineStatus.Online Then
            NotifyTrayIcon.Icon = My.Resources.Batt_Reload
            Me.Icon = My.Resources.Batt_Reload
        ElseIf Batteriestatus > IconBlauProzent Then
            NotifyTrayIcon.Icon = My.Resources.Batt_Full
            Me.Icon = My.Resources.Batt_Full
        ElseIf Batteriestatus <= IconBlauProzent And Batteriestatus > IconGelbProzent Then
            NotifyTrayIcon.Icon = My.Resources.Batt_75
            Me.Icon = My.Resources.Batt_75
        ElseIf Batteriestatus <= IconGelbProzent And Batteriestatus > IconRotProzent Then
            NotifyTrayIcon.Icon = My.Resources.Batt_50
            Me.Icon = My.Resources.Batt_50
        Else
            NotifyTrayIcon.Icon = My.Resources.Batt_leer
            Me.Icon = My.Resources.Batt_leer
        End If

        ' wenn die Maus über dem Tray-Icon steht Batteriestatus-Infos aktualisieren
        NotifyTrayIcon.Text = "Battery-Tool - Batteriestatus: " + Batteriestatus + " %"
        ' The guard keeps the value inside the progress bar's 0 to 100 range.
        If Batteriestatus <= 100 Then ProgressBar1.Value = Batteriestatus

        ' die Prozentzahl vom Prozentschieber wird neu zugewiesen
        TrackBarprozent.Value = Prozent

        ' wenn im MenuStrip update durchgeführt wird variable umsetzen
        If RunUpdateNow = True And UpdateNow = False Then
            UpdateNow = True
            FBAutoUpdate()
        End If

        ' Battery-Log anlegen/befüllen wenn LogDatei aktiv ist
        If LogDatei = True Then
            ' The counter keeps rising between writes; LogDat resets it.
            If AktualCounter >= 10 Then
                LogDat()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Alarm tick at the interval set through TBsec. It restarts the sound on every tick while the
    ''' alarm or the test tone is active.
    ''' </summary>
    Private Sub SysTimer3_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles SysTimer3.Elapsed

        'SysTimer3 ist für die TBsec auslesen
        If AlarmOn = True Or CBtestton.Checked Then
            ' sobald der Alarm aktiv ist, oder Ton testen aktiviert ist abspielen
            Try
                If UserAlarm = True Then
                    mediasoundplayer.SoundLocation = Verzeichnis & "\alarm.wav"
                    TBsec.BackColor = Drawing.Color.OrangeRed
                    mediasoundplayer.Play()
                Else

                    mediasoundplayer.Stream = My.Resources.notify
                    TBsec.BackColor = Drawing.Color.OrangeRed
                    mediasoundplayer.Play()
                End If
            Catch
                ' A missing or unplayable alarm.wav switches to the built-in sound from the next
                ' tick on.
                UserAlarm = False
                mediasoundplayer.Stop()
            End Try
        Else

            ' Stoppen und Hintergrund freistellen
            TBsec.BackColor = Drawing.Color.Empty
            mediasoundplayer.Stop()
        End If

    End Sub

    Private Sub TrackBarprozent_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarprozent.Scroll
        'Prozentzahl mittels Scrollbalken festlegen
        Prozent = TrackBarprozent.Value
        TBprozent.Text = Prozent
    End Sub

    ''' <summary>
    ''' Reads attributes from any element by name and range-checks the numeric ones. Booleans are
    ''' converted implicitly. A bad value shows a message and reading goes on with the next
    ''' attribute. If the file is missing, the outer catch leaves every default unchanged.
    ''' </summary>
    Private Sub XMLReader()
        Dim xmlDoc As XmlReader = Nothing
        Try
            ' With no resolver, external resources such as DTDs are not fetched.
            xmlDoc = New XmlTextReader(Verzeichnis & "\BTSettings.xml") With {.XmlResolver = Nothing}
            With xmlDoc
                Do While .Read
                    Select Case .NodeType
                        Case XmlNodeType.Element
                            If .AttributeCount > 0 Then
                                Do While .MoveToNextAttribute
                                    Try
                                        Select Case .Name
                                            Case "Prozent"
                                                ' The text is compared as a number; non-numeric text
                                                ' throws and is caught per attribute. A value such
                                                ' as 3 is ignored.
                                                If .Value >= 5 And .Value <= 100 Then
                                                    Prozent = .Value
                                                End If
                                            Case "WarnTonTime"
                                                If .Value >= 1 And .Value <= 60 Then
                                                    ' Stored in seconds, used in milliseconds.
                                                    SysTimer3.Interval = .Value * 1000
                                                End If
                                            Case "NoGUI"
                                                NoGUI = .Value
                                            Case "NoIcon"
                                                NoTrayIcon = .Value
                                            Case "IconBlau"
                                                If .Value >= 5 And .Value <= 100 Then
                                                    IconBlauProzent = .Value
                                                End If
                                            Case "IconGelb"
                                                If .Value >= 5 And .Value <= 100 Then
                                                    IconGelbProzent = .Value
                                                End If
                                            Case "IconRot"
                                                If .Value >= 5 And .Value <= 100 Then
                                                    IconRotProzent = .Value
                                                End If
                                            Case "AutoUpdate"
                                                AutoUpdate = .Value
                                            Case "LastAutoUpdate"
                                                LastAutoUpdate = .Value
                                        End Select
                                    Catch ex As Exception
                                        MsgBox(ex.Message, vbExclamation)
                                    End Try
                                Loop
                            End If
                    End Select
                Loop
                .Close()
            End With
            ' Checkbox für das Tray-Icon entsprechend der Einstellung setzen
            CBTrayIcon.Checked = Not NoTrayIcon
        Catch
            If xmlDoc IsNot Nothing Then xmlDoc.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites BTSettings.xml with one root element carrying every setting as an attribute, in
    ''' UTF-16. Booleans are written as True or False, which XMLReader converts back.
    ''' </summary>
    Private Sub XMLWriter()
        Try
            ' Encoder to be used for the output file
            Dim UniEncoder As New UnicodeEncoding()
            'Setup the XmlTextWriter
            Dim xmlTxtWriter As New XmlTextWriter(Verzeichnis & "\BTSettings.xml", UniEncoder)
            With xmlTxtWriter
                ' Customize formatting options
                .Formatting = Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
                .WriteStartElement("Battery-Tool-Settings")

                .WriteAttributeString("Prozent", Prozent)
                ' Saved in seconds, e.g. 3000 ms is written as 3.
                .WriteAttributeString("WarnTonTime", SysTimer3.Interval / 1000)
                .WriteAttributeString("NoGUI", NoGUI)
                ' Taken from the checkbox rather than NoTrayIcon, so the current visible state is
                ' saved.
                .WriteAttributeString("NoIcon", Not CBTrayIcon.Checked)
                .WriteAttributeString("IconBlau", IconBlauProzent)
                .WriteAttributeString("IconGelb", IconGelbProzent)
                .WriteAttributeString("IconRot", IconRotProzent)
                .WriteAttributeString("AutoUpdate", AutoUpdate)
                ' Always today's date, so every save also restarts the 30-day update wait.
                .WriteAttributeString("LastAutoUpdate", Date.Today)

                .WriteEndElement()
                .Close()
            End With
            ' Only checks that the file exists after writing.
            If Not File.Exists(Verzeichnis & "\BTSettings.xml") Then
                MsgBox("Einstellungen wurden nicht gespeichert", MsgBoxStyle.Critical)
            End If
        Catch
            MsgBox("Einstellungen wurden nicht gespeichert", MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
