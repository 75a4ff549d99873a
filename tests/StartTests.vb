Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

Public Class StartTests
    Inherits FensterTest

    <Fact>
    Public Sub StartMachtBatteryZumHauptfenster()
        Dim Anwendung As WindowsFormsApplicationBase = Global.Battery_Tool.My.MyProject.Application
        ' OnCreateMainForm is protected; calling it runs the code that picks the start form
        ' without starting the application.
        GetType(WindowsFormsApplicationBase).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Anwendung, Nothing)
        ' MainForm is protected too, so it is read by reflection.
        Dim Fenster As Form = CType(GetType(WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Anwendung, Nothing), Form)
        ' The start form must be the My.Forms default instance itself, not a second copy.
        Assert.Same(Global.Battery_Tool.My.MyProject.Forms.Battery, Fenster)
        HauptfensterLaden()
        Assert.Equal("Battery Tool V.1.0 by Renvenor", Fenster.Text)
    End Sub

    <Fact>
    Public Sub EinstellungenWerdenBeimLadenGelesen()
        ' Only two attributes are given, both at the edges of their ranges: threshold 5 and 60
        ' seconds.
        IO.File.WriteAllText(IO.Path.Combine(Ordner, "BTSettings.xml"), "<Battery-Tool-Settings Prozent=""5"" WarnTonTime=""60"" />")
        Dim Fenster As Battery = HauptfensterLaden()
        Assert.Equal("5", Fenster.TBprozent.Text)
        Assert.Equal("60", Fenster.TBsec.Text)
    End Sub

    <Fact>
    Public Sub InfoZeigtDenAboutBoxText()
        HauptfensterLaden().BTNhelp.PerformClick()
        Dim Info As AboutBox = Global.Battery_Tool.My.MyProject.Forms.AboutBox
        Warten(Function() Info.Visible)
        Assert.Equal(Global.Battery_Tool.My.Resources.AboutBoxText, Info.TBInfo.Text)
        Assert.Contains("Akku", Info.TBInfo.Text)
    End Sub

    <Fact>
    Public Sub BeendenFragtNach()
        Dim Fenster As Battery = HauptfensterLaden()
        ' No keeps the program running, and the Yes is left queued for the close button.
        Meldungen.Antworte(DialogResult.No, DialogResult.Yes)
        Fenster.BeendenToolStripMenuItem.PerformClick()
        Assert.True(Fenster.Visible)
        ' The menu raised exactly one question.
        Assert.Equal("Battery-Tool beenden: Möchten Sie das Battery-Tool beenden ?", Meldungen.Texte.Single())
        Fenster.BTNclose.PerformClick()
        Assert.False(Fenster.Visible)
    End Sub
End Class
