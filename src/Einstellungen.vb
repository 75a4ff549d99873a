''' <summary>
''' Settings dialog for the main form Battery, working on the folder in Battery.Verzeichnis. On load
''' it copies the current values from Battery into its text boxes, reads the two hide flags from
''' BTSettings.xml, and sets the autostart check box from the per-user Run registry key. Choices are
''' pushed back to Battery in three ways: SetSetting checks the ranges, copies the values and
''' rewrites the XML file; some check boxes write straight to Battery; and the alarm buttons copy or
''' delete alarm.wav. Battery stays disabled while this form is open, and FormClosing enables it
''' again.
''' </summary>
Public Class Einstellungen

    ''' <summary>
    ''' Full path of Battery-Tool.exe in the program folder, stored as the Run value when autostart
    ''' is set up; it stays Nothing when the exe is not found, and in that case the autostart check
    ''' box is disabled.
    ''' </summary>
    Private RegParameter As String
    ''' <summary>
    ''' Last data read from the Run value by RegKeyauslesen; Nothing means no autostart entry was
    ''' found or the key could not be read.
    ''' </summary>
    Private RegKey As String = Nothing
    ''' <summary>
    ''' Taken from Battery.Verzeichnis when the form is created; every file path here is built by
    ''' appending a backslash and a file name to it.
    ''' </summary>
    Private AktVerzeichnis As String = Battery.Verzeichnis
    Private Sub Einstellungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If System.IO.File.Exists(AktVerzeichnis + "\Battery-Tool.exe") Then
            RegParameter = (AktVerzeichnis + "\Battery-Tool.exe") 'WinStart="C:\Program Files\BT\Battery-Tool.exe"
        Else
            MsgBox("Das Tool bzw. die Datei Battery-Tool.exe wurde umbenannt!" + vbNewLine + _
                    "Leider kann in diesem Fall kein Autostart konfiguriert werden." + vbNewLine + _
                    " " + vbNewLine + _
                    "Autostart Option wird deaktiviert", MsgBoxStyle.Critical, "Dateiname")
            CBAutostart.Enabled = False
            CBAutostart.Checked = False
        End If
        ' The custom sound is "alarm.wav" everywhere, as file names may be case-sensitive.
        If System.IO.File.Exists(AktVerzeichnis + "\alarm.wav") Then
            BTNordner.Enabled = False
            TBAlarmTon.Text = "Benutzer Alarmton vorhanden!"
        Else
            TBAlarmTon.Text = "Bitte Alarmton angeben!"
            BTNAlarmTonDel.Enabled = False
        End If
        ' RegKeyauslesen sets the Autostart field before it changes CBAutostart, so
        ' CBAutostart_CheckedChanged sees no difference and asks the user nothing during load.
        RegKeyauslesen()
        ' DatenEinlesen ends in XMLReader, which may toggle CBTrayIcon; that handler then also
        ' updates Battery.CBTrayIcon.
        DatenEinlesen()
        If Battery.LogDatei Then
            BTNLog.BackColor = Color.OrangeRed
        End If
        ' The main form stays blocked until FormClosing. The import button waits until a sound
        ' file is chosen.
        Battery.Enabled = False
        BTNalarmtonimport.Enabled = False
        BTNLog.Visible = False
        IconBilder()
    End Sub
    ''' <summary>
    ''' Briefly setting TopMost on Battery and then clearing it brings the main form to the front
    ''' without leaving it always on top.
    ''' </summary>
    Private Sub Einstellungen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        TopMost = False
        Battery.Enabled = True
        Battery.TopMost = True
        Battery.Focus()
        Battery.TopMost = False
    End Sub
    ''' <summary>
    ''' Battery.UserAlarm = False makes the main form fall back to its default alarm after the
    ''' custom file has been removed.
    ''' </summary>
    Private Sub BTNAlarmTonDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNAlarmTonDel.Click
        If System.IO.File.Exists(AktVerzeichnis + "\alarm.wav") Then
            System.IO.File.Delete(AktVerzeichnis + "\alarm.wav")
        End If
        BTNordner.Enabled = True
        BTNAlarmTonDel.Enabled = False
        TBAlarmTon.Text = "Bitte Alarmton angeben!"
        Battery.UserAlarm = False
        MsgBox("Benutzer Alarmton wurde gelöscht!" + vbNewLine + "Standard Alarmton ist wieder aktiv", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Path of the sound file to import, set by the file dialog or by typing an existing path into
    ''' TBAlarmTon; BTNalarmtonimport_Click reads it.
    ''' </summary>
    Dim AlarmTonDatei As String
    Private Sub BTNordner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNordner.Click
        Dim DlgOpen As New System.Windows.Forms.OpenFileDialog()
        With DlgOpen
            .Filter = "AlarmTon Audiodatei (*.wav)|*.wav"
            .Title = "AlarmTon Importieren"
            .InitialDirectory = AktVerzeichnis
            .RestoreDirectory = False
            .FilterIndex = 1
        End With
        If DlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            AlarmTonDatei = DlgOpen.FileName 'Text der DialogBox übergeben
            ' Keeps only the last four characters as the extension, e.g. "D:\Sounds\Ring.WAV"
            ' gives ".WAV", which ToLower turns into ".wav" and accepts.
            Dim Dateiendung As String = AlarmTonDatei.Remove(0, AlarmTonDatei.Length - 4)
            If Dateiendung.ToLower = ".wav" Then
                TBAlarmTon.Text = AlarmTonDatei
                BTNalarmtonimport.Enabled = True
            Else
                MsgBox("Die angegebene Datei kann nicht importiert werden!", MsgBoxStyle.Critical, "Falscher Dateityp!")
            End If
        End If
        DlgOpen.Dispose()
    End Sub
    Private Sub BTNalarmtonimport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNalarmtonimport.Click
        ' The import never overwrites: it copies only when no alarm.wav exists yet, so the user
        ' has to delete the old sound first.
        If System.IO.File.Exists(AlarmTonDatei) Then
            If Not System.IO.File.Exists(AktVerzeichnis + "\alarm.wav") Then
                My.Computer.FileSystem.CopyFile(AlarmTonDatei, (AktVerzeichnis + "\alarm.wav"))
                MsgBox("Alarmton wurde importiert und aktiviert", MsgBoxStyle.Information, "Alarmton wurde importiert")
                Battery.UserAlarm = True
                BTNAlarmTonDel.Enabled = True
            Else
                MsgBox("Achtung es ist noch ein Alarmton vorhanden!" + vbNewLine + _
                       "Bitte löschen Sie diesen Alarmton:" + vbNewLine + _
                     AktVerzeichnis + "\alarm.wav", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("Achtung es wurde kein Alarmton gefunden!" + vbNewLine + AlarmTonDatei, MsgBoxStyle.Critical)
        End If
        ' The import button is disabled after every attempt, whether or not it worked; the text
        ' box only shows the new state when alarm.wav really exists.
        BTNalarmtonimport.Enabled = False
        If System.IO.File.Exists(AktVerzeichnis + "\alarm.wav") Then TBAlarmTon.Text = "Benutzer Alarmton vorhanden"
    End Sub
    Private Sub BTNsichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNsichern.Click
        SetSetting()
    End Sub
    ''' <summary>
    ''' Deletes any old BTLog.txt, ignoring errors, then sets Battery.LogDatei so the main form logs
    ''' from then on, and closes the dialog.
    ''' </summary>
    Private Sub BTNLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNLog.Click
        Try
            If System.IO.File.Exists(AktVerzeichnis + "\BTLog.txt") Then
                System.IO.File.Delete(AktVerzeichnis + "\BTLog.txt")
            End If
        Catch
        End Try
        BTNLog.BackColor = Color.OrangeRed
        Battery.LogDatei = True
        Me.Close()
    End Sub
    Private Sub BTNclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Restores the default thresholds (blue 75, yellow 50, red 12, warning 12 %, 3 s) and saves
    ''' them at once through SetSetting.
    ''' </summary>
    Private Sub BTNReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNReset.Click
        TBiconrot.Text = 12
        TBicongelb.Text = 50
        TBiconblau.Text = 75
        TBprozent.Text = 12
        TBsec.Text = 3
        SetSetting()
    End Sub
    ''' <summary>
    ''' Only sets a flag on the main form and closes; the update itself is started by Battery, and
    ''' FormClosing runs as usual.
    ''' </summary>
    Private Sub BTNUpdateNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNUpdateNow.Click
        Battery.RunUpdateNow = True
        TopMost = False
        Battery.Enabled = True
        Battery.Focus()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Handle to the Run key, shared by the autostart handler and RegKeyauslesen; each use opens it
    ''' and closes it again.
    ''' </summary>
    Dim BatteryRegKey As Microsoft.Win32.RegistryKey
    ''' <summary>
    ''' Mirrors whether a matching autostart entry was found. Comparing it with the check box tells
    ''' a user click apart from a change made by RegKeyauslesen.
    ''' </summary>
    Dim Autostart As Boolean = False
    ''' <summary>
    ''' Acts only when the check box and the Autostart field disagree, which happens only after a
    ''' user click.
    ''' </summary>
    Private Sub CBAutostart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBAutostart.CheckedChanged
        If CBAutostart.Checked And Not Autostart Then
            If MsgBox("Soll der Autostart jetzt eingerichtet werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    BatteryRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
                    ("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                    ' Writes the value "Battery-Tool" under HKCU Run with the exe path, which
                    ' Windows launches at user logon.
                    BatteryRegKey.SetValue("Battery-Tool", RegParameter)
                    BatteryRegKey.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                    If BatteryRegKey IsNot Nothing Then BatteryRegKey.Close()
                End Try
                ' Reads the registry again to confirm the write took effect, instead of trusting
                ' that no exception was raised.
                RegKeyauslesen()
                If RegKey = Nothing Then
                    MsgBox("Autostart wurde nicht eingerichtet" + vbNewLine + vbNewLine + _
                    "Starten Sie das Tool mit Administratoren Rechten" + vbNewLine + _
                    "und versuchen Sie es bitte noch einmal!", MsgBoxStyle.Exclamation, "Fehler")
                Else
                    MsgBox("Autostart wurde erfolgreich eingerichtet", MsgBoxStyle.Information, "OK")
                End If
            End If
        ElseIf Not CBAutostart.Checked And Autostart Then
            If MsgBox("Soll der Autostart jetzt entfernt werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    BatteryRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
                    ("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                    ' Removes the same "Battery-Tool" value that the setup branch writes.
                    BatteryRegKey.DeleteValue("Battery-Tool")
                    BatteryRegKey.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                    If BatteryRegKey IsNot Nothing Then BatteryRegKey.Close()
                End Try
                RegKeyauslesen()
                If RegKey = Nothing Then
                    MsgBox("Autostart wurde erfolgreich entfernt", MsgBoxStyle.Information, "OK")
                Else
                    MsgBox("Autostart wurde nicht entfernt" + vbNewLine + vbNewLine + _
                    "Starten Sie das Tool mit Administratoren Rechten" + vbNewLine + _
                    "und versuchen Sie es bitte noch einmal!", MsgBoxStyle.Exclamation, "Fehler")
                End If
            End If
        End If
        ' Resyncs the check box with the registry. If the user answered No, this flips the box
        ' back, and that nested CheckedChanged finds both states equal and does nothing.
        RegKeyauslesen()
    End Sub
    ''' <summary>
    ''' Takes effect on Battery at once; SetSetting later writes the same value again and stores it
    ''' in the XML file.
    ''' </summary>
    Private Sub CBAutoUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBAutoUpdate.CheckedChanged
        If CBAutoUpdate.Checked Then
            Battery.AutoUpdate = True
        Else
            Battery.AutoUpdate = False
        End If
    End Sub
    ''' <summary>
    ''' Warns when the window and the tray icon would both be hidden; the same check runs from the
    ''' CBTrayIcon handler.
    ''' </summary>
    Private Sub CBhide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBhide.CheckedChanged
        If CBhide.Checked And CBTrayIcon.Checked Then
            MsgBox("Sie möchten das Tool und das Icon ausblenden!" + vbNewLine + _
                   "Sie haben dann keine Möglichkeit mehr die Einstellungen zu ändern", MsgBoxStyle.Exclamation, "Warnung")
        End If
    End Sub
    Private Sub CBTrayIcon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBTrayIcon.CheckedChanged
        If CBTrayIcon.Checked And CBhide.Checked Then
            MsgBox("Sie möchten das Tool und das Icon ausblenden!" + vbNewLine + _
                   "Sie haben dann keine Möglichkeit mehr die Einstellungen zu ändern", MsgBoxStyle.Exclamation, "Warnung")
        End If
        ' The meaning is inverted: this box means "no icon", while Battery.CBTrayIcon shows the
        ' icon, so checking here unchecks it there.
        If CBTrayIcon.Checked Then
            Battery.CBTrayIcon.Checked = False
        Else
            Battery.CBTrayIcon.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Preview pictures for the three icon thresholds, converted from the icon resources and
    ''' stretched to fit the picture boxes.
    ''' </summary>
    Sub IconBilder()
        PBblau.SizeMode = PictureBoxSizeMode.StretchImage
        PBgelb.SizeMode = PictureBoxSizeMode.StretchImage
        PBrot.SizeMode = PictureBoxSizeMode.StretchImage
        PBblau.Image = My.Resources.Batt_75.ToBitmap
        PBgelb.Image = My.Resources.Batt_50.ToBitmap
        PBrot.Image = My.Resources.Batt_leer.ToBitmap
    End Sub
    ''' <summary>
    ''' Fills the fields from Battery's live state; the interval is in milliseconds, so 3000 is
    ''' shown as 3 seconds.
    ''' </summary>
    Sub DatenEinlesen()
        TBprozent.Text = Battery.Prozent
        TBsec.Text = Battery.SysTimer3.Interval / 1000
        TBiconblau.Text = Battery.IconBlauProzent
        TBicongelb.Text = Battery.IconGelbProzent
        TBiconrot.Text = Battery.IconRotProzent
        CBAutoUpdate.Checked = Battery.AutoUpdate
        XMLReader()
    End Sub
    ''' <summary>
    ''' Opens the Run key read-only. If the key or the value is missing, the exception is caught and
    ''' RegKey ends as Nothing. A value that exists but does not name battery-tool.exe leaves the
    ''' Autostart field and the check box unchanged.
    ''' </summary>
    Sub RegKeyauslesen()
        Try
            BatteryRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
            ("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
            RegKey = CStr(BatteryRegKey.GetValue("Battery-Tool"))
            BatteryRegKey.Close()
        Catch
            If BatteryRegKey IsNot Nothing Then BatteryRegKey.Close()
            Autostart = False
            RegKey = Nothing
        End Try
        If RegKey = Nothing Then
            Autostart = False
            CBAutostart.Checked = False
        ElseIf RegKey.ToLower.Contains("battery-tool.exe") Then
            Autostart = True
            CBAutostart.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Each value is copied to Battery only if it is in range: seconds greater than 0 up to 60,
    ''' percents greater than 4 up to 100. Val turns non-numeric text into 0, so such input is
    ''' rejected, Battery keeps its old value and no message appears.
    ''' </summary>
    Sub SetSetting()
        If Val(TBsec.Text) > 0 And Val(TBsec.Text) <= 60 Then
            Battery.TBsec.Text = TBsec.Text
        End If
        If Val(TBprozent.Text) > 4 And Val(TBprozent.Text) <= 100 Then
            Battery.TBprozent.Text = TBprozent.Text
        End If
        If Val(TBiconblau.Text) > 4 And Val(TBiconblau.Text) <= 100 Then
            Battery.IconBlauProzent = TBiconblau.Text
        End If
        If Val(TBicongelb.Text) > 4 And Val(TBicongelb.Text) <= 100 Then
            Battery.IconGelbProzent = TBicongelb.Text
        End If
        If Val(TBiconrot.Text) > 4 And Val(TBiconrot.Text) <= 100 Then
            Battery.IconRotProzent = TBiconrot.Text
        End If
        Battery.AutoUpdate = CBAutoUpdate.Checked
        ' XMLWriter reads Prozent, the timer interval and the icon thresholds back from Battery,
        ' not from this form's text boxes.
        XMLWriter()
    End Sub
    ''' <summary>
    ''' Typing or pasting the path of an existing file enables the import; the status texts set
    ''' elsewhere are not files, so they do not.
    ''' </summary>
    Private Sub TBalarmtonVerzeichnis_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBAlarmTon.TextChanged
        If System.IO.File.Exists(TBAlarmTon.Text) Then
            AlarmTonDatei = TBAlarmTon.Text
            BTNalarmtonimport.Enabled = True
        End If
    End Sub
    'Prozent Eingaben auf Wert prüfen
    Private Sub TBiconblau_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBiconblau.Leave
        ' Each value is first reset to its default if it is outside 5 to 100; then blue > yellow >
        ' red is enforced by lowering the smaller ones. Example: blue 10, yellow 50, red 12 gives
        ' yellow 9, then red 8.
        If Val(TBiconblau.Text) < 5 Or Val(TBiconblau.Text) > 100 Then
            TBiconblau.Text = 75
        End If
        If Val(TBicongelb.Text) < 5 Or Val(TBicongelb.Text) > 100 Then
            TBicongelb.Text = 50
        End If
        If Val(TBiconrot.Text) < 5 Or Val(TBiconrot.Text) > 100 Then
            TBiconrot.Text = 12
        End If
        If Val(TBicongelb.Text) >= Val(TBiconblau.Text) Then
            TBicongelb.Text = TBiconblau.Text - 1
        End If
        If Val(TBiconrot.Text) >= Val(TBicongelb.Text) Then
            TBiconrot.Text = TBicongelb.Text - 1
        End If
    End Sub
    ''' <summary>
    ''' Same rules as TBiconblau_Leave, so the order is restored whichever threshold box loses
    ''' focus.
    ''' </summary>
    Private Sub TBicongelb_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBicongelb.Leave
        If Val(TBiconblau.Text) < 5 Or Val(TBiconblau.Text) > 100 Then
            TBiconblau.Text = 75
        End If
        If Val(TBicongelb.Text) < 5 Or Val(TBicongelb.Text) > 100 Then
            TBicongelb.Text = 50
        End If
        If Val(TBiconrot.Text) < 5 Or Val(TBiconrot.Text) > 100 Then
            TBiconrot.Text = 12
        End If
        If Val(TBicongelb.Text) >= Val(TBiconblau.Text) Then
            TBicongelb.Text = TBiconblau.Text - 1
        End If
        If Val(TBiconrot.Text) >= Val(TBicongelb.Text) Then
            TBiconrot.Text = TBicongelb.Text - 1
        End If
    End Sub
    ''' <summary>
    ''' Same rules again, run when the red threshold box is left.
    ''' </summary>
    Private Sub TBiconrot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBiconrot.Leave
        If Val(TBiconblau.Text) < 5 Or Val(TBiconblau.Text) > 100 Then
            TBiconblau.Text = 75
        End If
        If Val(TBicongelb.Text) < 5 Or Val(TBicongelb.Text) > 100 Then
            TBicongelb.Text = 50
        End If
        If Val(TBiconrot.Text) < 5 Or Val(TBiconrot.Text) > 100 Then
            TBiconrot.Text = 12
        End If
        If Val(TBicongelb.Text) >= Val(TBiconblau.Text) Then
            TBicongelb.Text = TBiconblau.Text - 1
        End If
        If Val(TBiconrot.Text) >= Val(TBicongelb.Text) Then
            TBiconrot.Text = TBicongelb.Text - 1
        End If
    End Sub
    ''' <summary>
    ''' The warning percentage must be 5 to 100; anything else, including non-numeric text, goes
    ''' back to 12.
    ''' </summary>
    Private Sub TBprozent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBprozent.Leave
        If Val(TBprozent.Text) < 5 Or Val(TBprozent.Text) > 100 Then
            TBprozent.Text = 12
        End If
    End Sub
    ''' <summary>
    ''' The warning interval must be 1 to 60 seconds; otherwise it goes back to 3.
    ''' </summary>
    Private Sub TBsec_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBsec.Leave
        If Val(TBsec.Text) < 1 Or Val(TBsec.Text) > 60 Then
            TBsec.Text = 3
        End If
    End Sub
    ''' <summary>
    ''' Walks every element of BTSettings.xml but uses only the NoGUI and NoIcon attributes; the
    ''' other values come from Battery. A missing or unreadable file is caught without a message,
    ''' and the check boxes keep their state.
    ''' </summary>
    Sub XMLReader()
        Dim BTXMLDoku As System.Xml.XmlReader = Nothing
        Try
            ' Setting XmlResolver to Nothing stops the reader from loading any external resources
            ' the file refers to.
            BTXMLDoku = New Xml.XmlTextReader(Battery.Verzeichnis + "\BTSettings.xml") With {.XmlResolver = Nothing}
            With BTXMLDoku
                Do While .Read()
                    Select Case .NodeType
                        Case Is = Xml.XmlNodeType.Element
                            If .AttributeCount > 0 Then
                                Do While .MoveToNextAttribute
                                    ' Each attribute is converted on its own, so a value that
                                    ' CBool cannot parse shows a message but does not stop the
                                    ' rest of the file.
                                    Try
                                        Select Case .Name
                                            Case "NoGUI"
                                                CBhide.Checked = CBool(.Value)
                                            Case "NoIcon"
                                                CBTrayIcon.Checked = CBool(.Value)
                                        End Select
                                    Catch ex As Exception
                                        MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                                    End Try
                                Loop
                            End If
                    End Select
                Loop
                .Close()
            End With
            BTXMLDoku = Nothing
        Catch
            If BTXMLDoku IsNot Nothing Then BTXMLDoku.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites the whole file in UTF-16 (UnicodeEncoding) as one root element that holds every
    ''' setting as an attribute, so the reader and the file format must stay in step.
    ''' </summary>
    Private Sub XMLWriter()
        Try
            Dim BTXMLDokuenc As New System.Text.UnicodeEncoding
            Dim BTXMLDoku As New Xml.XmlTextWriter(Battery.Verzeichnis + "\BTSettings.xml", BTXMLDokuenc)
            With BTXMLDoku
                'Damit die Xml-Datei schön einzieht, was im Editor gut aussieht :)
                .Formatting = Xml.Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
                .WriteStartElement("Battery-Tool-Settings")
                .WriteAttributeString("Prozent", Battery.Prozent)
                ' Stored in seconds, e.g. an interval of 3000 ms is written as 3.
                .WriteAttributeString("WarnTonTime", Battery.SysTimer3.Interval / 1000)
                .WriteAttributeString("NoGUI", CBhide.Checked.ToString())
                .WriteAttributeString("NoIcon", CBTrayIcon.Checked.ToString())
                .WriteAttributeString("IconBlau", Battery.IconBlauProzent)
                .WriteAttributeString("IconGelb", Battery.IconGelbProzent)
                .WriteAttributeString("IconRot", Battery.IconRotProzent)
                .WriteAttributeString("AutoUpdate", Battery.AutoUpdate.ToString())
                ' Passed through from Battery unchanged, so rewriting the file does not lose the
                ' last update time.
                .WriteAttributeString("LastAutoUpdate", Battery.LastAutoUpdate)
                .WriteEndElement()
                .Close()
            End With
            BTXMLDoku = Nothing
            ' Whether the file exists after writing decides which message is shown; errors while
            ' writing end in the Catch message instead.
            If System.IO.File.Exists(Battery.Verzeichnis + "\BTSettings.xml") Then
                MsgBox("Einstellungen wurden gespeichert", MsgBoxStyle.Information)
            Else
                MsgBox("Einstellungen wurden nicht gespeichert!" + vbNewLine + "Evtl. benötigen Sie Administratoren Rechte", MsgBoxStyle.Critical)
            End If
        Catch
            MsgBox("Einstellungen wurden nicht gespeichert", MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
