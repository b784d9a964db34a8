<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_benutzereinstellungen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_benutzer = New System.Windows.Forms.Label
        Me.lbl_benutzername = New System.Windows.Forms.Label
        Me.lbl_statistiken = New System.Windows.Forms.Label
        Me.lbl_erledigt = New System.Windows.Forms.Label
        Me.lbl_einstellungen = New System.Windows.Forms.Label
        Me.lbl_konto = New System.Windows.Forms.Label
        Me.btn_statistiken = New System.Windows.Forms.Button
        Me.btn_erledigt = New System.Windows.Forms.Button
        Me.btn_einstellungen = New System.Windows.Forms.Button
        Me.btn_konto = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbl_benutzer
        '
        Me.lbl_benutzer.Location = New System.Drawing.Point(12, 15)
        Me.lbl_benutzer.Name = "lbl_benutzer"
        Me.lbl_benutzer.Size = New System.Drawing.Size(180, 20)
        Me.lbl_benutzer.TabIndex = 0
        Me.lbl_benutzer.Text = "Aktueller Benutzer:"
        '
        'lbl_benutzername
        '
        Me.lbl_benutzername.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_benutzername.Location = New System.Drawing.Point(198, 15)
        Me.lbl_benutzername.Name = "lbl_benutzername"
        Me.lbl_benutzername.Size = New System.Drawing.Size(160, 20)
        Me.lbl_benutzername.TabIndex = 1
        '
        'lbl_statistiken
        '
        Me.lbl_statistiken.Location = New System.Drawing.Point(12, 50)
        Me.lbl_statistiken.Name = "lbl_statistiken"
        Me.lbl_statistiken.Size = New System.Drawing.Size(180, 20)
        Me.lbl_statistiken.TabIndex = 2
        Me.lbl_statistiken.Text = "Gespeicherte Statistiken:"
        '
        'btn_statistiken
        '
        Me.btn_statistiken.Location = New System.Drawing.Point(276, 45)
        Me.btn_statistiken.Name = "btn_statistiken"
        Me.btn_statistiken.Size = New System.Drawing.Size(82, 25)
        Me.btn_statistiken.TabIndex = 3
        Me.btn_statistiken.Text = "Löschen"
        Me.btn_statistiken.UseVisualStyleBackColor = True
        '
        'lbl_erledigt
        '
        Me.lbl_erledigt.Location = New System.Drawing.Point(12, 81)
        Me.lbl_erledigt.Name = "lbl_erledigt"
        Me.lbl_erledigt.Size = New System.Drawing.Size(180, 20)
        Me.lbl_erledigt.TabIndex = 4
        Me.lbl_erledigt.Text = "Bereits erledigte Aufgaben:"
        '
        'btn_erledigt
        '
        Me.btn_erledigt.Location = New System.Drawing.Point(276, 76)
        Me.btn_erledigt.Name = "btn_erledigt"
        Me.btn_erledigt.Size = New System.Drawing.Size(82, 25)
        Me.btn_erledigt.TabIndex = 5
        Me.btn_erledigt.Text = "Löschen"
        Me.btn_erledigt.UseVisualStyleBackColor = True
        '
        'lbl_einstellungen
        '
        Me.lbl_einstellungen.Location = New System.Drawing.Point(12, 112)
        Me.lbl_einstellungen.Name = "lbl_einstellungen"
        Me.lbl_einstellungen.Size = New System.Drawing.Size(180, 20)
        Me.lbl_einstellungen.TabIndex = 6
        Me.lbl_einstellungen.Text = "Gespeicherte Einstellungen:"
        '
        'btn_einstellungen
        '
        Me.btn_einstellungen.Location = New System.Drawing.Point(276, 107)
        Me.btn_einstellungen.Name = "btn_einstellungen"
        Me.btn_einstellungen.Size = New System.Drawing.Size(82, 25)
        Me.btn_einstellungen.TabIndex = 7
        Me.btn_einstellungen.Text = "Löschen"
        Me.btn_einstellungen.UseVisualStyleBackColor = True
        '
        'lbl_konto
        '
        Me.lbl_konto.Location = New System.Drawing.Point(12, 143)
        Me.lbl_konto.Name = "lbl_konto"
        Me.lbl_konto.Size = New System.Drawing.Size(180, 20)
        Me.lbl_konto.TabIndex = 8
        Me.lbl_konto.Text = "Benutzerkonto:"
        '
        'btn_konto
        '
        Me.btn_konto.Location = New System.Drawing.Point(276, 138)
        Me.btn_konto.Name = "btn_konto"
        Me.btn_konto.Size = New System.Drawing.Size(82, 25)
        Me.btn_konto.TabIndex = 9
        Me.btn_konto.Text = "Löschen"
        Me.btn_konto.UseVisualStyleBackColor = True
        '
        'frm_benutzereinstellungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 178)
        Me.Controls.Add(Me.btn_konto)
        Me.Controls.Add(Me.lbl_konto)
        Me.Controls.Add(Me.btn_einstellungen)
        Me.Controls.Add(Me.lbl_einstellungen)
        Me.Controls.Add(Me.btn_erledigt)
        Me.Controls.Add(Me.lbl_erledigt)
        Me.Controls.Add(Me.btn_statistiken)
        Me.Controls.Add(Me.lbl_statistiken)
        Me.Controls.Add(Me.lbl_benutzername)
        Me.Controls.Add(Me.lbl_benutzer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_benutzereinstellungen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Benutzereinstellungen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_benutzer As System.Windows.Forms.Label
    Friend WithEvents lbl_benutzername As System.Windows.Forms.Label
    Friend WithEvents lbl_statistiken As System.Windows.Forms.Label
    Friend WithEvents lbl_erledigt As System.Windows.Forms.Label
    Friend WithEvents lbl_einstellungen As System.Windows.Forms.Label
    Friend WithEvents lbl_konto As System.Windows.Forms.Label
    Friend WithEvents btn_statistiken As System.Windows.Forms.Button
    Friend WithEvents btn_erledigt As System.Windows.Forms.Button
    Friend WithEvents btn_einstellungen As System.Windows.Forms.Button
    Friend WithEvents btn_konto As System.Windows.Forms.Button
End Class
