' Hilfen der Tests: ein eigener Programmordner, das Verarbeiten der Fensternachrichten und ein
' Helfer, der die Meldungsfenster (MsgBox) beantwortet.
Public MustInherit Class FensterTest
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new class instance for each test, so each test gets its own temporary program
    ''' folder.
    ''' </summary>
    Protected ReadOnly Ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "BT-Test-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Its timer starts at construction and answers message boxes until Dispose.
    ''' </summary>
    Protected ReadOnly Meldungen As New MeldungsAntworter()
    ' Der Ordner des Run-Schlüssels, den jedes Windows-Profil hat, in Monos Registry
    Protected Shared ReadOnly RunSchluessel As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run"

    Sub New()
        IO.Directory.CreateDirectory(Ordner)
        ' The Run folder is created so that Registry.CurrentUser.OpenSubKey finds the Run key
        ' under Mono.
        IO.Directory.CreateDirectory(RunSchluessel)
    End Sub

    ' Das Hauptfenster, wie das Programm es als Standardinstanz anlegt, mit dem Ordner des Tests
    Protected Function HauptfensterLaden() As Battery
        ' The My.Forms property creates the default instance on first access and returns the same
        ' one afterwards, which is the instance the program's own code reaches.
        Dim Fenster As Battery = Global.Battery_Tool.My.MyProject.Forms.Battery
        ' The folder must be set before Show, because Load reads the settings from it.
        Fenster.Verzeichnis = Ordner
        Fenster.Show()
        Warten(Function() Fenster.Visible)
        Return Fenster
    End Function

    ' Der Akku des Stand-ins: ein eigener Power-Supply-Ordner des Tests
    Protected Sub Akku(ByVal Ladung As Integer, ByVal Netzkabel As Integer)
        ' The folder holds two entries: BAT0 of type Battery and AC of type Mains. PowerStatus
        ' reads the first entry of each type in sorted order and reads it again on every call. For
        ' example, Akku(8, 0) gives a BatteryLifePercent of 0.08 and Offline.
        Dim Akkuordner As String = IO.Path.Combine(Ordner, "power_supply")
        IO.Directory.CreateDirectory(Akkuordner & "/BAT0")
        IO.Directory.CreateDirectory(Akkuordner & "/AC")
        IO.File.WriteAllText(Akkuordner & "/BAT0/type", "Battery")
        IO.File.WriteAllText(Akkuordner & "/BAT0/capacity", Ladung.ToString())
        IO.File.WriteAllText(Akkuordner & "/AC/type", "Mains")
        IO.File.WriteAllText(Akkuordner & "/AC/online", Netzkabel.ToString())
        ' The variable is set for the whole process, so later calls to Akku only rewrite the
        ' files.
        Environment.SetEnvironmentVariable("POWER_SUPPLY_DIR", Akkuordner)
    End Sub

    ' Wartet auf den Sekundentakt (SysTimer1), der die Ladung anzeigt
    Protected Shared Sub TaktAbwarten(ByVal Fenster As Battery, ByVal Ladung As Integer)
        ' Once the label shows the charge, one more tick of 1.1 seconds lets the rest of that
        ' tick's updates, such as the icons, finish.
        Warten(Function() Fenster.LBLBattStat.Text = "Batteriestatus: " & Ladung & " %")
        Warten(Function() False, 1.1)
    End Sub

    Protected Shared Function Farbe(ByVal Symbol As Icon) As Color
        ' Colour tests compare this one pixel with the icon's fill colour.
        Return Symbol.ToBitmap().GetPixel(8, 8)
    End Function

    ' Der Einstellungsdialog, geöffnet über den Knopf des Hauptfensters
    Protected Function EinstellungenOeffnen(ByVal Fenster As Battery) As Einstellungen
        ' An empty program file in the test folder; the autostart entry is built from its path.
        IO.File.WriteAllText(IO.Path.Combine(Ordner, "Battery-Tool.exe"), "")
        Fenster.BTNeinstellungen.PerformClick()
        ' The button opens the default instance, so the test takes the dialog from My.Forms.
        Dim Dialog As Einstellungen = Global.Battery_Tool.My.MyProject.Forms.Einstellungen
        Warten(Function() Dialog.Visible)
        Return Dialog
    End Function

    Protected Shared Sub Verlassen(ByVal Feld As Control)
        ' OnLeave is protected; calling it by reflection runs the Leave handlers without moving
        ' the focus.
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Feld, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' The loop polls every 20 ms and lets DoEvents process timers and the helper's answers. It
    ''' stops when the condition holds or the time runs out, and never fails by itself, so callers
    ''' assert afterwards. A condition of False turns it into a plain wait.
    ''' </summary>
    Protected Shared Sub Warten(ByVal Bedingung As Func(Of Boolean), Optional ByVal Sekunden As Double = 5)
        Dim Ende As Date = Now.AddSeconds(Sekunden)
        Do Until Bedingung() OrElse Now > Ende
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The answering timer stops first, so no box is answered while the forms are being torn
        ' down.
        Meldungen.Dispose()
        With Global.Battery_Tool.My.MyProject.Forms
            .Einstellungen = Nothing
            .AboutBox = Nothing
            .Battery = Nothing
        End With
        ' Processes the messages left over from disposing the forms.
        Application.DoEvents()
        Try
            ' Files that are still open can make deletion fail; the error is ignored.
            IO.Directory.Delete(Ordner, True)
        Catch
        End Try
    End Sub
End Class

' Beantwortet jedes Meldungsfenster mit der nächsten vorgegebenen Antwort (sonst OK) und merkt
' sich seinen Titel und Text.
Public Class MeldungsAntworter
    Implements IDisposable

    ''' <summary>
    ''' Answers are used in order; when the queue is empty, a box gets OK.
    ''' </summary>
    Public ReadOnly Antworten As New Queue(Of DialogResult)
    Public ReadOnly Texte As New List(Of String)
    Public ReadOnly Dateien As New Queue(Of String)
    ' Eine Meldung wird erst beantwortet, wenn dies zutrifft
    Public Bereit As Func(Of Boolean) = Function() True
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, including inside a message box's modal loop,
    ''' which is how answers reach a box that blocks PerformClick.
    ''' </summary>
    Private WithEvents Uhr As New Timer With {.Interval = 50, .Enabled = True}

    Public Sub Antworte(ByVal ParamArray Ergebnisse As DialogResult())
        For Each Ergebnis As DialogResult In Ergebnisse
            Antworten.Enqueue(Ergebnis)
        Next
    End Sub

    Private Sub Uhr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Uhr.Tick
        For Each Fenster As Form In Application.OpenForms
            ' Mono's message box form is found by its type name, and its text is read from the
            ' private field msgbox_text.
            If Fenster.GetType().Name = "MessageBoxForm" AndAlso Fenster.Visible AndAlso Bereit() Then
                Dim Text As Object = Fenster.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Fenster)
                Texte.Add(Fenster.Text & ": " & CStr(Text))
                ' Setting DialogResult closes the modal box with that answer. Only one box is
                ' handled per tick.
                Fenster.DialogResult = If(Antworten.Count > 0, Antworten.Dequeue(), DialogResult.OK)
                Exit For
            ElseIf Fenster.GetType().Name = "DialogForm" AndAlso Fenster.Visible AndAlso Dateien.Count > 0 Then
                ' Dateiauswahl: den Dateinamen eintragen und öffnen
                For Each Feld As ComboBox In Fenster.Controls.OfType(Of ComboBox)()
                    If Feld.DropDownStyle = ComboBoxStyle.DropDown Then Feld.Text = Dateien.Dequeue()
                Next
                CType(Fenster.AcceptButton, Button).PerformClick()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the timer ends the answering once the test is over.
        Uhr.Dispose()
    End Sub
End Class
