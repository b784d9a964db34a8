<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_einzelstatistik
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbl_anzeige3 = New System.Windows.Forms.Label
        Me.lbl_anzeige2 = New System.Windows.Forms.Label
        Me.lbl_anzeige1 = New System.Windows.Forms.Label
        Me.lbl_punkte_prozent = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lbl_punkte_erreicht = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lbl_punkte_maximal = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lbl_aufgabentyp = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbl_benutzer = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chk_tendenz = New System.Windows.Forms.CheckBox
        Me.chk_durchschnitt = New System.Windows.Forms.CheckBox
        Me.txt_ergebnis = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txt_datum = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.chk_statistik = New System.Windows.Forms.CheckBox
        Me.btn_starten = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lbl_2 = New System.Windows.Forms.Label
        Me.pbox_2 = New System.Windows.Forms.PictureBox
        Me.lbl_1 = New System.Windows.Forms.Label
        Me.pbox_1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.pbox_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbox_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_anzeige3)
        Me.GroupBox1.Controls.Add(Me.lbl_anzeige2)
        Me.GroupBox1.Controls.Add(Me.lbl_anzeige1)
        Me.GroupBox1.Controls.Add(Me.lbl_punkte_prozent)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.lbl_punkte_erreicht)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.lbl_punkte_maximal)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lbl_aufgabentyp)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lbl_benutzer)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(468, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Aktuelles Ergebnis"
        '
        'lbl_anzeige3
        '
        Me.lbl_anzeige3.AutoSize = True
        Me.lbl_anzeige3.Location = New System.Drawing.Point(226, 117)
        Me.lbl_anzeige3.Name = "lbl_anzeige3"
        Me.lbl_anzeige3.Size = New System.Drawing.Size(0, 13)
        Me.lbl_anzeige3.TabIndex = 12
        '
        'lbl_anzeige2
        '
        Me.lbl_anzeige2.AutoSize = True
        Me.lbl_anzeige2.Location = New System.Drawing.Point(226, 94)
        Me.lbl_anzeige2.Name = "lbl_anzeige2"
        Me.lbl_anzeige2.Size = New System.Drawing.Size(0, 13)
        Me.lbl_anzeige2.TabIndex = 11
        '
        'lbl_anzeige1
        '
        Me.lbl_anzeige1.AutoSize = True
        Me.lbl_anzeige1.Location = New System.Drawing.Point(226, 72)
        Me.lbl_anzeige1.Name = "lbl_anzeige1"
        Me.lbl_anzeige1.Size = New System.Drawing.Size(0, 13)
        Me.lbl_anzeige1.TabIndex = 10
        '
        'lbl_punkte_prozent
        '
        Me.lbl_punkte_prozent.AutoSize = True
        Me.lbl_punkte_prozent.Location = New System.Drawing.Point(119, 117)
        Me.lbl_punkte_prozent.Name = "lbl_punkte_prozent"
        Me.lbl_punkte_prozent.Size = New System.Drawing.Size(33, 13)
        Me.lbl_punkte_prozent.TabIndex = 9
        Me.lbl_punkte_prozent.Text = "100%"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 117)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Richtig in Prozent:"
        '
        'lbl_punkte_erreicht
        '
        Me.lbl_punkte_erreicht.AutoSize = True
        Me.lbl_punkte_erreicht.Location = New System.Drawing.Point(119, 94)
        Me.lbl_punkte_erreicht.Name = "lbl_punkte_erreicht"
        Me.lbl_punkte_erreicht.Size = New System.Drawing.Size(13, 13)
        Me.lbl_punkte_erreicht.TabIndex = 7
        Me.lbl_punkte_erreicht.Text = "8"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 94)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Erreichte Punktzahl:"
        '
        'lbl_punkte_maximal
        '
        Me.lbl_punkte_maximal.AutoSize = True
        Me.lbl_punkte_maximal.Location = New System.Drawing.Point(119, 72)
        Me.lbl_punkte_maximal.Name = "lbl_punkte_maximal"
        Me.lbl_punkte_maximal.Size = New System.Drawing.Size(13, 13)
        Me.lbl_punkte_maximal.TabIndex = 5
        Me.lbl_punkte_maximal.Text = "8"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Erreichbare Punktzahl:"
        '
        'lbl_aufgabentyp
        '
        Me.lbl_aufgabentyp.AutoSize = True
        Me.lbl_aufgabentyp.Location = New System.Drawing.Point(119, 49)
        Me.lbl_aufgabentyp.Name = "lbl_aufgabentyp"
        Me.lbl_aufgabentyp.Size = New System.Drawing.Size(80, 13)
        Me.lbl_aufgabentyp.TabIndex = 3
        Me.lbl_aufgabentyp.Text = "Intervalle hören"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Aufgabentyp:"
        '
        'lbl_benutzer
        '
        Me.lbl_benutzer.AutoSize = True
        Me.lbl_benutzer.Location = New System.Drawing.Point(119, 26)
        Me.lbl_benutzer.Name = "lbl_benutzer"
        Me.lbl_benutzer.Size = New System.Drawing.Size(97, 13)
        Me.lbl_benutzer.TabIndex = 1
        Me.lbl_benutzer.Text = "Max Mustermann"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Benutzer:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chk_tendenz)
        Me.GroupBox2.Controls.Add(Me.chk_durchschnitt)
        Me.GroupBox2.Controls.Add(Me.txt_ergebnis)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txt_datum)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 162)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(468, 228)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Gesamtstatistik (Intervalle hören)"
        '
        'chk_tendenz
        '
        Me.chk_tendenz.AutoSize = True
        Me.chk_tendenz.Checked = True
        Me.chk_tendenz.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_tendenz.Location = New System.Drawing.Point(226, 200)
        Me.chk_tendenz.Name = "chk_tendenz"
        Me.chk_tendenz.Size = New System.Drawing.Size(114, 17)
        Me.chk_tendenz.TabIndex = 6
        Me.chk_tendenz.Text = "Tendenz anzeigen"
        Me.chk_tendenz.UseVisualStyleBackColor = True
        '
        'chk_durchschnitt
        '
        Me.chk_durchschnitt.AutoSize = True
        Me.chk_durchschnitt.Checked = True
        Me.chk_durchschnitt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_durchschnitt.Location = New System.Drawing.Point(226, 175)
        Me.chk_durchschnitt.Name = "chk_durchschnitt"
        Me.chk_durchschnitt.Size = New System.Drawing.Size(132, 17)
        Me.chk_durchschnitt.TabIndex = 5
        Me.chk_durchschnitt.Text = "Durchschnitt anzeigen"
        Me.chk_durchschnitt.UseVisualStyleBackColor = True
        '
        'txt_ergebnis
        '
        Me.txt_ergebnis.Enabled = False
        Me.txt_ergebnis.Location = New System.Drawing.Point(63, 198)
        Me.txt_ergebnis.Name = "txt_ergebnis"
        Me.txt_ergebnis.ReadOnly = True
        Me.txt_ergebnis.Size = New System.Drawing.Size(100, 20)
        Me.txt_ergebnis.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 201)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Ergebnis:"
        '
        'txt_datum
        '
        Me.txt_datum.Enabled = False
        Me.txt_datum.Location = New System.Drawing.Point(63, 172)
        Me.txt_datum.Name = "txt_datum"
        Me.txt_datum.ReadOnly = True
        Me.txt_datum.Size = New System.Drawing.Size(100, 20)
        Me.txt_datum.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 175)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Datum:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Location = New System.Drawing.Point(9, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(453, 144)
        Me.Panel1.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Location = New System.Drawing.Point(92, 117)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(271, 20)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Diagramm der letzten 20 Übungen"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk_statistik
        '
        Me.chk_statistik.AutoSize = True
        Me.chk_statistik.Location = New System.Drawing.Point(21, 543)
        Me.chk_statistik.Name = "chk_statistik"
        Me.chk_statistik.Size = New System.Drawing.Size(289, 17)
        Me.chk_statistik.TabIndex = 2
        Me.chk_statistik.Text = "Dieses Ergebnis nicht in die Gesamtstatistik aufnehmen."
        Me.chk_statistik.UseVisualStyleBackColor = True
        '
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(398, 538)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 8
        Me.btn_starten.Text = "Schließen"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Panel2)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 396)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(468, 135)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Fehlerliste"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lbl_2)
        Me.Panel2.Controls.Add(Me.pbox_2)
        Me.Panel2.Controls.Add(Me.lbl_1)
        Me.Panel2.Controls.Add(Me.pbox_1)
        Me.Panel2.Location = New System.Drawing.Point(6, 19)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(456, 110)
        Me.Panel2.TabIndex = 4
        '
        'lbl_2
        '
        Me.lbl_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_2.Location = New System.Drawing.Point(35, 57)
        Me.lbl_2.Name = "lbl_2"
        Me.lbl_2.Size = New System.Drawing.Size(413, 53)
        Me.lbl_2.TabIndex = 7
        '
        'pbox_2
        '
        Me.pbox_2.BackColor = System.Drawing.Color.Transparent
        Me.pbox_2.Location = New System.Drawing.Point(7, 57)
        Me.pbox_2.Name = "pbox_2"
        Me.pbox_2.Size = New System.Drawing.Size(16, 16)
        Me.pbox_2.TabIndex = 6
        Me.pbox_2.TabStop = False
        '
        'lbl_1
        '
        Me.lbl_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_1.Location = New System.Drawing.Point(35, 1)
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Size = New System.Drawing.Size(413, 52)
        Me.lbl_1.TabIndex = 5
        '
        'pbox_1
        '
        Me.pbox_1.BackColor = System.Drawing.Color.Transparent
        Me.pbox_1.Location = New System.Drawing.Point(7, 1)
        Me.pbox_1.Name = "pbox_1"
        Me.pbox_1.Size = New System.Drawing.Size(16, 16)
        Me.pbox_1.TabIndex = 4
        Me.pbox_1.TabStop = False
        '
        'frm_einzelstatistik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 569)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btn_starten)
        Me.Controls.Add(Me.chk_statistik)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_einzelstatistik"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Ergebnis"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.pbox_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbox_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_benutzer As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_punkte_maximal As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_aufgabentyp As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_punkte_erreicht As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbl_punkte_prozent As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_datum As System.Windows.Forms.TextBox
    Friend WithEvents txt_ergebnis As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chk_statistik As System.Windows.Forms.CheckBox
    Friend WithEvents chk_durchschnitt As System.Windows.Forms.CheckBox
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents chk_tendenz As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_anzeige3 As System.Windows.Forms.Label
    Friend WithEvents lbl_anzeige2 As System.Windows.Forms.Label
    Friend WithEvents lbl_anzeige1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbl_2 As System.Windows.Forms.Label
    Friend WithEvents pbox_2 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_1 As System.Windows.Forms.Label
    Friend WithEvents pbox_1 As System.Windows.Forms.PictureBox
End Class
