<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Battery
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Battery))
        Me.SysTimer1 = New System.Timers.Timer
        Me.LBLBattStat = New System.Windows.Forms.Label
        Me.LBLWarnung = New System.Windows.Forms.Label
        Me.TBprozent = New System.Windows.Forms.TextBox
        Me.NotifyTrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FensterAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FensterAusblendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VersteckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LBLprozent = New System.Windows.Forms.Label
        Me.BTNhelp = New System.Windows.Forms.Button
        Me.SysTimer3 = New System.Timers.Timer
        Me.LBLSpgver = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.TBsec = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CBtestton = New System.Windows.Forms.CheckBox
        Me.TrackBarprozent = New System.Windows.Forms.TrackBar
        Me.BTNclose = New System.Windows.Forms.Button
        Me.BTNeinstellungen = New System.Windows.Forms.Button
        Me.BTNAusblenden = New System.Windows.Forms.Button
        Me.CBTrayIcon = New System.Windows.Forms.CheckBox
        Me.LBLVersion = New System.Windows.Forms.Label
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TonAusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.SysTimer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.SysTimer3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarprozent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SysTimer1
        '
        Me.SysTimer1.Enabled = True
        Me.SysTimer1.Interval = 1000
        Me.SysTimer1.SynchronizingObject = Me
        '
        'LBLBattStat
        '
        Me.LBLBattStat.AutoSize = True
        Me.LBLBattStat.Location = New System.Drawing.Point(17, 22)
        Me.LBLBattStat.Name = "LBLBattStat"
        Me.LBLBattStat.Size = New System.Drawing.Size(64, 13)
        Me.LBLBattStat.TabIndex = 0
        Me.LBLBattStat.Text = "LBLBattStat"
        '
        'LBLWarnung
        '
        Me.LBLWarnung.AutoSize = True
        Me.LBLWarnung.Location = New System.Drawing.Point(17, 43)
        Me.LBLWarnung.Name = "LBLWarnung"
        Me.LBLWarnung.Size = New System.Drawing.Size(70, 13)
        Me.LBLWarnung.TabIndex = 1
        Me.LBLWarnung.Text = "LBLWarnung"
        '
        'TBprozent
        '
        Me.TBprozent.Location = New System.Drawing.Point(225, 17)
        Me.TBprozent.Name = "TBprozent"
        Me.TBprozent.Size = New System.Drawing.Size(32, 20)
        Me.TBprozent.TabIndex = 0
        Me.TBprozent.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NotifyTrayIcon
        '
        Me.NotifyTrayIcon.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyTrayIcon.Icon = CType(resources.GetObject("NotifyTrayIcon.Icon"), System.Drawing.Icon)
        Me.NotifyTrayIcon.Text = "Battery-Tool"
        Me.NotifyTrayIcon.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FensterAnzeigenToolStripMenuItem, Me.FensterAusblendenToolStripMenuItem, Me.VersteckenToolStripMenuItem, Me.ToolStripSeparator1, Me.TonAusToolStripMenuItem, Me.ToolStripSeparator2, Me.BeendenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(179, 148)
        '
        'FensterAnzeigenToolStripMenuItem
        '
        Me.FensterAnzeigenToolStripMenuItem.Name = "FensterAnzeigenToolStripMenuItem"
        Me.FensterAnzeigenToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.FensterAnzeigenToolStripMenuItem.Text = "Fenster anzeigen"
        '
        'FensterAusblendenToolStripMenuItem
        '
        Me.FensterAusblendenToolStripMenuItem.Name = "FensterAusblendenToolStripMenuItem"
        Me.FensterAusblendenToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.FensterAusblendenToolStripMenuItem.Text = "Fenster ausblenden"
        '
        'VersteckenToolStripMenuItem
        '
        Me.VersteckenToolStripMenuItem.Name = "VersteckenToolStripMenuItem"
        Me.VersteckenToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.VersteckenToolStripMenuItem.Text = "Symbol ausblenden"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'LBLprozent
        '
        Me.LBLprozent.AutoSize = True
        Me.LBLprozent.Location = New System.Drawing.Point(257, 21)
        Me.LBLprozent.Name = "LBLprozent"
        Me.LBLprozent.Size = New System.Drawing.Size(15, 13)
        Me.LBLprozent.TabIndex = 8
        Me.LBLprozent.Text = "%"
        '
        'BTNhelp
        '
        Me.BTNhelp.Location = New System.Drawing.Point(112, 132)
        Me.BTNhelp.Name = "BTNhelp"
        Me.BTNhelp.Size = New System.Drawing.Size(76, 23)
        Me.BTNhelp.TabIndex = 3
        Me.BTNhelp.Text = "&Info"
        Me.BTNhelp.UseVisualStyleBackColor = True
        '
        'SysTimer3
        '
        Me.SysTimer3.Enabled = True
        Me.SysTimer3.Interval = 3000
        Me.SysTimer3.SynchronizingObject = Me
        '
        'LBLSpgver
        '
        Me.LBLSpgver.AutoSize = True
        Me.LBLSpgver.Location = New System.Drawing.Point(17, 66)
        Me.LBLSpgver.Name = "LBLSpgver"
        Me.LBLSpgver.Size = New System.Drawing.Size(60, 13)
        Me.LBLSpgver.TabIndex = 10
        Me.LBLSpgver.Text = "LBLSpgver"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(19, 116)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(263, 10)
        Me.ProgressBar1.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(154, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Warnung bei:"
        '
        'TBsec
        '
        Me.TBsec.Location = New System.Drawing.Point(225, 38)
        Me.TBsec.Name = "TBsec"
        Me.TBsec.Size = New System.Drawing.Size(32, 20)
        Me.TBsec.TabIndex = 1
        Me.TBsec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(155, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Warnton alle:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(257, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "sec."
        '
        'CBtestton
        '
        Me.CBtestton.Appearance = System.Windows.Forms.Appearance.Button
        Me.CBtestton.Location = New System.Drawing.Point(16, 132)
        Me.CBtestton.Name = "CBtestton"
        Me.CBtestton.Size = New System.Drawing.Size(90, 23)
        Me.CBtestton.TabIndex = 2
        Me.CBtestton.Text = "Alarmton &testen"
        Me.CBtestton.UseVisualStyleBackColor = True
        '
        'TrackBarprozent
        '
        Me.TrackBarprozent.LargeChange = 2
        Me.TrackBarprozent.Location = New System.Drawing.Point(19, 82)
        Me.TrackBarprozent.Maximum = 100
        Me.TrackBarprozent.Minimum = 5
        Me.TrackBarprozent.Name = "TrackBarprozent"
        Me.TrackBarprozent.Size = New System.Drawing.Size(263, 45)
        Me.TrackBarprozent.TabIndex = 7
        Me.TrackBarprozent.Value = 5
        '
        'BTNclose
        '
        Me.BTNclose.Location = New System.Drawing.Point(194, 161)
        Me.BTNclose.Name = "BTNclose"
        Me.BTNclose.Size = New System.Drawing.Size(90, 23)
        Me.BTNclose.TabIndex = 6
        Me.BTNclose.Text = "Be&enden"
        Me.BTNclose.UseVisualStyleBackColor = True
        '
        'BTNeinstellungen
        '
        Me.BTNeinstellungen.Location = New System.Drawing.Point(194, 132)
        Me.BTNeinstellungen.Name = "BTNeinstellungen"
        Me.BTNeinstellungen.Size = New System.Drawing.Size(90, 23)
        Me.BTNeinstellungen.TabIndex = 4
        Me.BTNeinstellungen.Text = "&Einstellungen"
        Me.BTNeinstellungen.UseVisualStyleBackColor = True
        '
        'BTNAusblenden
        '
        Me.BTNAusblenden.Location = New System.Drawing.Point(16, 161)
        Me.BTNAusblenden.Name = "BTNAusblenden"
        Me.BTNAusblenden.Size = New System.Drawing.Size(90, 23)
        Me.BTNAusblenden.TabIndex = 5
        Me.BTNAusblenden.Text = "&Ausblenden"
        Me.BTNAusblenden.UseVisualStyleBackColor = True
        '
        'CBTrayIcon
        '
        Me.CBTrayIcon.AutoSize = True
        Me.CBTrayIcon.Location = New System.Drawing.Point(173, 64)
        Me.CBTrayIcon.Name = "CBTrayIcon"
        Me.CBTrayIcon.Size = New System.Drawing.Size(106, 17)
        Me.CBTrayIcon.TabIndex = 42
        Me.CBTrayIcon.Text = "Symbol anzeigen"
        Me.CBTrayIcon.UseVisualStyleBackColor = True
        '
        'LBLVersion
        '
        Me.LBLVersion.Location = New System.Drawing.Point(112, 161)
        Me.LBLVersion.Name = "LBLVersion"
        Me.LBLVersion.Size = New System.Drawing.Size(76, 23)
        Me.LBLVersion.TabIndex = 43
        Me.LBLVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(175, 6)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(175, 6)
        '
        'TonAusToolStripMenuItem
        '
        Me.TonAusToolStripMenuItem.Name = "TonAusToolStripMenuItem"
        Me.TonAusToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.TonAusToolStripMenuItem.Text = "Ton aus"
        '
        'Battery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(293, 192)
        Me.Controls.Add(Me.LBLVersion)
        Me.Controls.Add(Me.CBTrayIcon)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.TrackBarprozent)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TBsec)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LBLprozent)
        Me.Controls.Add(Me.LBLSpgver)
        Me.Controls.Add(Me.BTNeinstellungen)
        Me.Controls.Add(Me.TBprozent)
        Me.Controls.Add(Me.LBLBattStat)
        Me.Controls.Add(Me.LBLWarnung)
        Me.Controls.Add(Me.CBtestton)
        Me.Controls.Add(Me.BTNAusblenden)
        Me.Controls.Add(Me.BTNhelp)
        Me.Controls.Add(Me.BTNclose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(309, 230)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(309, 230)
        Me.Name = "Battery"
        Me.ShowInTaskbar = False
        Me.Text = "AppName"
        CType(Me.SysTimer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.SysTimer3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarprozent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SysTimer1 As System.Timers.Timer
    Friend WithEvents LBLBattStat As System.Windows.Forms.Label
    Friend WithEvents LBLWarnung As System.Windows.Forms.Label
    Friend WithEvents TBprozent As System.Windows.Forms.TextBox
    Friend WithEvents NotifyTrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents LBLprozent As System.Windows.Forms.Label
    Friend WithEvents FensterAnzeigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTNhelp As System.Windows.Forms.Button
    Friend WithEvents SysTimer3 As System.Timers.Timer
    Friend WithEvents LBLSpgver As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TBsec As System.Windows.Forms.TextBox
    Friend WithEvents FensterAusblendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersteckenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CBtestton As System.Windows.Forms.CheckBox
    Friend WithEvents TrackBarprozent As System.Windows.Forms.TrackBar
    Friend WithEvents BTNclose As System.Windows.Forms.Button
    Friend WithEvents BTNeinstellungen As System.Windows.Forms.Button
    Friend WithEvents BTNAusblenden As System.Windows.Forms.Button
    Friend WithEvents CBTrayIcon As System.Windows.Forms.CheckBox
    Friend WithEvents LBLVersion As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TonAusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator

End Class
