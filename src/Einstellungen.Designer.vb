<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Einstellungen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Einstellungen))
        Me.BTNclose = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.TBiconrot = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TBicongelb = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TBiconblau = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TBsec = New System.Windows.Forms.TextBox
        Me.LBLprozent = New System.Windows.Forms.Label
        Me.TBprozent = New System.Windows.Forms.TextBox
        Me.CBTrayIcon = New System.Windows.Forms.CheckBox
        Me.CBhide = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BTNAlarmTonDel = New System.Windows.Forms.Button
        Me.BTNalarmtonimport = New System.Windows.Forms.Button
        Me.BTNordner = New System.Windows.Forms.Button
        Me.TBAlarmTon = New System.Windows.Forms.TextBox
        Me.BTNsichern = New System.Windows.Forms.Button
        Me.CBAutostart = New System.Windows.Forms.CheckBox
        Me.LBL1 = New System.Windows.Forms.Label
        Me.LBL2 = New System.Windows.Forms.Label
        Me.LBLrot = New System.Windows.Forms.Label
        Me.LBLGelb = New System.Windows.Forms.Label
        Me.LBLBlau = New System.Windows.Forms.Label
        Me.BTNReset = New System.Windows.Forms.Button
        Me.CBAutoUpdate = New System.Windows.Forms.CheckBox
        Me.BTNUpdateNow = New System.Windows.Forms.Button
        Me.PBblau = New System.Windows.Forms.PictureBox
        Me.PBgelb = New System.Windows.Forms.PictureBox
        Me.PBrot = New System.Windows.Forms.PictureBox
        Me.BTNLog = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.PBblau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBgelb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBrot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTNclose
        '
        Me.BTNclose.Location = New System.Drawing.Point(205, 316)
        Me.BTNclose.Name = "BTNclose"
        Me.BTNclose.Size = New System.Drawing.Size(75, 23)
        Me.BTNclose.TabIndex = 12
        Me.BTNclose.Text = "&schließen"
        Me.BTNclose.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(126, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 13)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "% (Tray Icon wird Rot angezeigt)"
        '
        'TBiconrot
        '
        Me.TBiconrot.Location = New System.Drawing.Point(94, 167)
        Me.TBiconrot.Name = "TBiconrot"
        Me.TBiconrot.Size = New System.Drawing.Size(32, 20)
        Me.TBiconrot.TabIndex = 8
        Me.TBiconrot.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(126, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(165, 13)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "% (Tray Icon wird Gelb angezeigt)"
        '
        'TBicongelb
        '
        Me.TBicongelb.Location = New System.Drawing.Point(94, 146)
        Me.TBicongelb.Name = "TBicongelb"
        Me.TBicongelb.Size = New System.Drawing.Size(32, 20)
        Me.TBicongelb.TabIndex = 7
        Me.TBicongelb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(126, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(164, 13)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "% (Tray Icon wird Blau angezeigt)"
        '
        'TBiconblau
        '
        Me.TBiconblau.Location = New System.Drawing.Point(94, 125)
        Me.TBiconblau.Name = "TBiconblau"
        Me.TBiconblau.Size = New System.Drawing.Size(32, 20)
        Me.TBiconblau.TabIndex = 6
        Me.TBiconblau.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(126, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(193, 13)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "sec. (wird der Alarmton wiedergegeben)"
        '
        'TBsec
        '
        Me.TBsec.Location = New System.Drawing.Point(94, 104)
        Me.TBsec.Name = "TBsec"
        Me.TBsec.Size = New System.Drawing.Size(32, 20)
        Me.TBsec.TabIndex = 5
        Me.TBsec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LBLprozent
        '
        Me.LBLprozent.AutoSize = True
        Me.LBLprozent.Location = New System.Drawing.Point(126, 87)
        Me.LBLprozent.Name = "LBLprozent"
        Me.LBLprozent.Size = New System.Drawing.Size(149, 13)
        Me.LBLprozent.TabIndex = 41
        Me.LBLprozent.Text = "% (wird der Alarmton gestartet)"
        '
        'TBprozent
        '
        Me.TBprozent.Location = New System.Drawing.Point(94, 83)
        Me.TBprozent.Name = "TBprozent"
        Me.TBprozent.Size = New System.Drawing.Size(32, 20)
        Me.TBprozent.TabIndex = 4
        Me.TBprozent.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CBTrayIcon
        '
        Me.CBTrayIcon.AutoSize = True
        Me.CBTrayIcon.Location = New System.Drawing.Point(19, 46)
        Me.CBTrayIcon.Name = "CBTrayIcon"
        Me.CBTrayIcon.Size = New System.Drawing.Size(283, 17)
        Me.CBTrayIcon.TabIndex = 2
        Me.CBTrayIcon.Text = "Sym&bol nicht anzeigen (Tray Icon wird nicht angezeigt)"
        Me.CBTrayIcon.UseVisualStyleBackColor = True
        '
        'CBhide
        '
        Me.CBhide.AutoSize = True
        Me.CBhide.Location = New System.Drawing.Point(19, 63)
        Me.CBhide.Name = "CBhide"
        Me.CBhide.Size = New System.Drawing.Size(308, 17)
        Me.CBhide.TabIndex = 3
        Me.CBhide.Text = "Battery-T&ool versteckt starten (nur Tray Icon wird angezeigt)"
        Me.CBhide.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BTNAlarmTonDel)
        Me.GroupBox1.Controls.Add(Me.BTNalarmtonimport)
        Me.GroupBox1.Controls.Add(Me.BTNordner)
        Me.GroupBox1.Controls.Add(Me.TBAlarmTon)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 227)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(357, 83)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Alarm Ton"
        '
        'BTNAlarmTonDel
        '
        Me.BTNAlarmTonDel.AutoSize = True
        Me.BTNAlarmTonDel.Location = New System.Drawing.Point(181, 46)
        Me.BTNAlarmTonDel.Name = "BTNAlarmTonDel"
        Me.BTNAlarmTonDel.Size = New System.Drawing.Size(130, 23)
        Me.BTNAlarmTonDel.TabIndex = 3
        Me.BTNAlarmTonDel.Text = "Alarm Ton &löschen"
        Me.BTNAlarmTonDel.UseVisualStyleBackColor = True
        '
        'BTNalarmtonimport
        '
        Me.BTNalarmtonimport.AutoSize = True
        Me.BTNalarmtonimport.Location = New System.Drawing.Point(45, 46)
        Me.BTNalarmtonimport.Name = "BTNalarmtonimport"
        Me.BTNalarmtonimport.Size = New System.Drawing.Size(130, 23)
        Me.BTNalarmtonimport.TabIndex = 2
        Me.BTNalarmtonimport.Text = "Alarm Ton &importieren"
        Me.BTNalarmtonimport.UseVisualStyleBackColor = True
        '
        'BTNordner
        '
        Me.BTNordner.AutoSize = True
        Me.BTNordner.Location = New System.Drawing.Point(268, 19)
        Me.BTNordner.Name = "BTNordner"
        Me.BTNordner.Size = New System.Drawing.Size(75, 23)
        Me.BTNordner.TabIndex = 1
        Me.BTNordner.Text = "Suche&n"
        Me.BTNordner.UseVisualStyleBackColor = True
        '
        'TBAlarmTon
        '
        Me.TBAlarmTon.Location = New System.Drawing.Point(7, 20)
        Me.TBAlarmTon.Name = "TBAlarmTon"
        Me.TBAlarmTon.Size = New System.Drawing.Size(255, 20)
        Me.TBAlarmTon.TabIndex = 0
        '
        'BTNsichern
        '
        Me.BTNsichern.Location = New System.Drawing.Point(199, 193)
        Me.BTNsichern.Name = "BTNsichern"
        Me.BTNsichern.Size = New System.Drawing.Size(145, 23)
        Me.BTNsichern.TabIndex = 9
        Me.BTNsichern.Text = "&Einstellungen speichern"
        Me.BTNsichern.UseVisualStyleBackColor = True
        '
        'CBAutostart
        '
        Me.CBAutostart.AutoSize = True
        Me.CBAutostart.Location = New System.Drawing.Point(19, 12)
        Me.CBAutostart.Name = "CBAutostart"
        Me.CBAutostart.Size = New System.Drawing.Size(323, 17)
        Me.CBAutostart.TabIndex = 0
        Me.CBAutostart.Text = "&Autostart (Battery Tool wird automatisch mit Windows gestartet)"
        Me.CBAutostart.UseVisualStyleBackColor = True
        '
        'LBL1
        '
        Me.LBL1.Location = New System.Drawing.Point(19, 87)
        Me.LBL1.Name = "LBL1"
        Me.LBL1.Size = New System.Drawing.Size(75, 13)
        Me.LBL1.TabIndex = 68
        Me.LBL1.Text = "Warnung bei:"
        '
        'LBL2
        '
        Me.LBL2.Location = New System.Drawing.Point(19, 108)
        Me.LBL2.Name = "LBL2"
        Me.LBL2.Size = New System.Drawing.Size(75, 13)
        Me.LBL2.TabIndex = 69
        Me.LBL2.Text = "Warnung alle:"
        '
        'LBLrot
        '
        Me.LBLrot.Location = New System.Drawing.Point(19, 171)
        Me.LBLrot.Name = "LBLrot"
        Me.LBLrot.Size = New System.Drawing.Size(75, 13)
        Me.LBLrot.TabIndex = 70
        Me.LBLrot.Text = "Icon Rot:"
        '
        'LBLGelb
        '
        Me.LBLGelb.Location = New System.Drawing.Point(19, 150)
        Me.LBLGelb.Name = "LBLGelb"
        Me.LBLGelb.Size = New System.Drawing.Size(75, 13)
        Me.LBLGelb.TabIndex = 71
        Me.LBLGelb.Text = "Icon Gelb:"
        '
        'LBLBlau
        '
        Me.LBLBlau.Location = New System.Drawing.Point(19, 129)
        Me.LBLBlau.Name = "LBLBlau"
        Me.LBLBlau.Size = New System.Drawing.Size(75, 13)
        Me.LBLBlau.TabIndex = 72
        Me.LBLBlau.Text = "Icon Blau:"
        '
        'BTNReset
        '
        Me.BTNReset.Location = New System.Drawing.Point(48, 193)
        Me.BTNReset.Name = "BTNReset"
        Me.BTNReset.Size = New System.Drawing.Size(145, 23)
        Me.BTNReset.TabIndex = 11
        Me.BTNReset.Text = "Standard &Wiederherstellen"
        Me.BTNReset.UseVisualStyleBackColor = True
        '
        'CBAutoUpdate
        '
        Me.CBAutoUpdate.AutoSize = True
        Me.CBAutoUpdate.Location = New System.Drawing.Point(19, 29)
        Me.CBAutoUpdate.Name = "CBAutoUpdate"
        Me.CBAutoUpdate.Size = New System.Drawing.Size(194, 17)
        Me.CBAutoUpdate.TabIndex = 1
        Me.CBAutoUpdate.Text = "Automatisch nach U&pdates Suchen"
        Me.CBAutoUpdate.UseVisualStyleBackColor = True
        '
        'BTNUpdateNow
        '
        Me.BTNUpdateNow.Location = New System.Drawing.Point(104, 316)
        Me.BTNUpdateNow.Name = "BTNUpdateNow"
        Me.BTNUpdateNow.Size = New System.Drawing.Size(95, 23)
        Me.BTNUpdateNow.TabIndex = 10
        Me.BTNUpdateNow.Text = "&Updates suchen"
        Me.BTNUpdateNow.UseVisualStyleBackColor = True
        '
        'PBblau
        '
        Me.PBblau.Location = New System.Drawing.Point(72, 125)
        Me.PBblau.Name = "PBblau"
        Me.PBblau.Size = New System.Drawing.Size(20, 20)
        Me.PBblau.TabIndex = 73
        Me.PBblau.TabStop = False
        '
        'PBgelb
        '
        Me.PBgelb.Location = New System.Drawing.Point(72, 146)
        Me.PBgelb.Name = "PBgelb"
        Me.PBgelb.Size = New System.Drawing.Size(20, 20)
        Me.PBgelb.TabIndex = 74
        Me.PBgelb.TabStop = False
        '
        'PBrot
        '
        Me.PBrot.Location = New System.Drawing.Point(72, 167)
        Me.PBrot.Name = "PBrot"
        Me.PBrot.Size = New System.Drawing.Size(20, 20)
        Me.PBrot.TabIndex = 75
        Me.PBrot.TabStop = False
        '
        'BTNLog
        '
        Me.BTNLog.Location = New System.Drawing.Point(286, 316)
        Me.BTNLog.Name = "BTNLog"
        Me.BTNLog.Size = New System.Drawing.Size(49, 23)
        Me.BTNLog.TabIndex = 76
        Me.BTNLog.Text = "&Log"
        Me.BTNLog.UseVisualStyleBackColor = True
        '
        'Einstellungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 347)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTNLog)
        Me.Controls.Add(Me.PBrot)
        Me.Controls.Add(Me.PBgelb)
        Me.Controls.Add(Me.PBblau)
        Me.Controls.Add(Me.BTNUpdateNow)
        Me.Controls.Add(Me.CBAutoUpdate)
        Me.Controls.Add(Me.BTNReset)
        Me.Controls.Add(Me.LBLBlau)
        Me.Controls.Add(Me.LBLGelb)
        Me.Controls.Add(Me.LBLrot)
        Me.Controls.Add(Me.LBL2)
        Me.Controls.Add(Me.BTNsichern)
        Me.Controls.Add(Me.LBL1)
        Me.Controls.Add(Me.CBAutostart)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TBiconrot)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TBicongelb)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TBiconblau)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TBsec)
        Me.Controls.Add(Me.LBLprozent)
        Me.Controls.Add(Me.TBprozent)
        Me.Controls.Add(Me.CBTrayIcon)
        Me.Controls.Add(Me.CBhide)
        Me.Controls.Add(Me.BTNclose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(400, 385)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 385)
        Me.Name = "Einstellungen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Einstellungen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PBblau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBgelb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBrot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BTNclose As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TBiconrot As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TBicongelb As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TBiconblau As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TBsec As System.Windows.Forms.TextBox
    Friend WithEvents LBLprozent As System.Windows.Forms.Label
    Friend WithEvents TBprozent As System.Windows.Forms.TextBox
    Friend WithEvents CBTrayIcon As System.Windows.Forms.CheckBox
    Friend WithEvents CBhide As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BTNordner As System.Windows.Forms.Button
    Friend WithEvents TBAlarmTon As System.Windows.Forms.TextBox
    Friend WithEvents BTNAlarmTonDel As System.Windows.Forms.Button
    Friend WithEvents BTNalarmtonimport As System.Windows.Forms.Button
    Friend WithEvents BTNsichern As System.Windows.Forms.Button
    Friend WithEvents CBAutostart As System.Windows.Forms.CheckBox
    Friend WithEvents LBL1 As System.Windows.Forms.Label
    Friend WithEvents LBL2 As System.Windows.Forms.Label
    Friend WithEvents LBLrot As System.Windows.Forms.Label
    Friend WithEvents LBLGelb As System.Windows.Forms.Label
    Friend WithEvents LBLBlau As System.Windows.Forms.Label
    Friend WithEvents BTNReset As System.Windows.Forms.Button
    Friend WithEvents CBAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents BTNUpdateNow As System.Windows.Forms.Button
    Friend WithEvents PBblau As System.Windows.Forms.PictureBox
    Friend WithEvents PBgelb As System.Windows.Forms.PictureBox
    Friend WithEvents PBrot As System.Windows.Forms.PictureBox
    Friend WithEvents BTNLog As System.Windows.Forms.Button
End Class
