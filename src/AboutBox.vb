''' <summary>
''' Shows the resource text AboutBoxText in TBInfo when the form loads, and closes the form when
''' BTNOK is clicked.
''' </summary>
Public Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Infotext aus den Ressourcen anzeigen
        TBInfo.Text = My.Resources.AboutBoxText
    End Sub

    Private Sub BTNOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNOK.Click
        Me.Close()
    End Sub
End Class
