' Stand-in for the laptop battery, a device: Mono's SystemInformation.PowerStatus throws
' NotImplementedException. Compiled into the program only where the build does not run on
' Windows; Battery.vb's calls of System.Windows.Forms.SystemInformation.PowerStatus then reach
' this class, and on Windows the real API is used.
' It reads the Linux power-supply class as the kernel shows it: the folder named by the
' environment variable POWER_SUPPLY_DIR, else /sys/class/power_supply, at every call.
Namespace Global.System.Windows.Forms

    Friend Class SystemInformation

        Public Shared ReadOnly Property PowerStatus As PowerStatus
            Get
                Return New PowerStatus()
            End Get
        End Property
    End Class

    Friend Class PowerStatus

        ' Wert aus dem ersten Eintrag, dessen Datei "type" den gesuchten Typ nennt
        Private Shared Function Lesen(ByVal Typ As String, ByVal Datei As String) As String
            Dim Ordner As String = Environment.GetEnvironmentVariable("POWER_SUPPLY_DIR")
            If String.IsNullOrEmpty(Ordner) Then Ordner = "/sys/class/power_supply"
            If Not IO.Directory.Exists(Ordner) Then Return Nothing
            Dim Eintraege As String() = IO.Directory.GetDirectories(Ordner)
            Array.Sort(Eintraege)
            For Each Eintrag As String In Eintraege
                Dim TypDatei As String = IO.Path.Combine(Eintrag, "type")
                If IO.File.Exists(TypDatei) AndAlso IO.File.ReadAllText(TypDatei).Trim() = Typ Then
                    Return IO.File.ReadAllText(IO.Path.Combine(Eintrag, Datei)).Trim()
                End If
            Next
            Return Nothing
        End Function

        Public ReadOnly Property BatteryLifePercent As Single
            Get
                Dim Wert As String = Lesen("Battery", "capacity")
                If Wert Is Nothing Then Return 1
                Return CSng(Wert) / 100
            End Get
        End Property

        Public ReadOnly Property PowerLineStatus As PowerLineStatus
            Get
                Select Case Lesen("Mains", "online")
                    Case "1"
                        Return PowerLineStatus.Online
                    Case "0"
                        Return PowerLineStatus.Offline
                    Case Else
                        Return PowerLineStatus.Unknown
                End Select
            End Get
        End Property
    End Class
End Namespace
