<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox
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
        Me.TBInfo = New System.Windows.Forms.TextBox
        Me.BTNOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'TBInfo
        '
        Me.TBInfo.Location = New System.Drawing.Point(12, 12)
        Me.TBInfo.Multiline = True
        Me.TBInfo.Name = "TBInfo"
        Me.TBInfo.ReadOnly = True
        Me.TBInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TBInfo.Size = New System.Drawing.Size(270, 120)
        Me.TBInfo.TabIndex = 1
        '
        'BTNOK
        '
        Me.BTNOK.Location = New System.Drawing.Point(207, 138)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.Size = New System.Drawing.Size(75, 23)
        Me.BTNOK.TabIndex = 0
        Me.BTNOK.Text = "&OK"
        Me.BTNOK.UseVisualStyleBackColor = True
        '
        'AboutBox
        '
        Me.AcceptButton = Me.BTNOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 171)
        Me.Controls.Add(Me.TBInfo)
        Me.Controls.Add(Me.BTNOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Info"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TBInfo As System.Windows.Forms.TextBox
    Friend WithEvents BTNOK As System.Windows.Forms.Button
End Class
