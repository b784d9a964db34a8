<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_intervalle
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_pause = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbo_anzahl_intervalle = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cbo_höchster_ton = New System.Windows.Forms.ComboBox
        Me.cbo_tiefster_ton = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbo_richtung = New System.Windows.Forms.ComboBox
        Me.rdb_alle_intervalle = New System.Windows.Forms.RadioButton
        Me.rdb_reine_intervalle = New System.Windows.Forms.RadioButton
        Me.btn_alle_auswählen = New System.Windows.Forms.Button
        Me.int_trit = New System.Windows.Forms.CheckBox
        Me.int_10 = New System.Windows.Forms.CheckBox
        Me.int_9 = New System.Windows.Forms.CheckBox
        Me.int_8 = New System.Windows.Forms.CheckBox
        Me.int_7 = New System.Windows.Forms.CheckBox
        Me.int_6 = New System.Windows.Forms.CheckBox
        Me.int_5 = New System.Windows.Forms.CheckBox
        Me.int_4 = New System.Windows.Forms.CheckBox
        Me.int_3 = New System.Windows.Forms.CheckBox
        Me.int_2 = New System.Windows.Forms.CheckBox
        Me.int_1 = New System.Windows.Forms.CheckBox
        Me.chk_einstellungen_merken = New System.Windows.Forms.CheckBox
        Me.btn_starten = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cbo_vorspielmodus = New System.Windows.Forms.ComboBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt_pause)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbo_anzahl_intervalle)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(381, 67)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Einstellungen"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(206, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Sekunden"
        '
        'txt_pause
        '
        Me.txt_pause.Location = New System.Drawing.Point(169, 29)
        Me.txt_pause.MaxLength = 3
        Me.txt_pause.Name = "txt_pause"
        Me.txt_pause.Size = New System.Drawing.Size(31, 20)
        Me.txt_pause.TabIndex = 3
        Me.txt_pause.Text = "10"
        Me.txt_pause.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(123, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Pause:"
        '
        'cbo_anzahl_intervalle
        '
        Me.cbo_anzahl_intervalle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_anzahl_intervalle.FormattingEnabled = True
        Me.cbo_anzahl_intervalle.Items.AddRange(New Object() {"4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"})
        Me.cbo_anzahl_intervalle.Location = New System.Drawing.Point(54, 29)
        Me.cbo_anzahl_intervalle.Name = "cbo_anzahl_intervalle"
        Me.cbo_anzahl_intervalle.Size = New System.Drawing.Size(50, 21)
        Me.cbo_anzahl_intervalle.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Anzahl:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbo_höchster_ton)
        Me.GroupBox2.Controls.Add(Me.cbo_tiefster_ton)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cbo_richtung)
        Me.GroupBox2.Controls.Add(Me.rdb_alle_intervalle)
        Me.GroupBox2.Controls.Add(Me.rdb_reine_intervalle)
        Me.GroupBox2.Controls.Add(Me.btn_alle_auswählen)
        Me.GroupBox2.Controls.Add(Me.int_trit)
        Me.GroupBox2.Controls.Add(Me.int_10)
        Me.GroupBox2.Controls.Add(Me.int_9)
        Me.GroupBox2.Controls.Add(Me.int_8)
        Me.GroupBox2.Controls.Add(Me.int_7)
        Me.GroupBox2.Controls.Add(Me.int_6)
        Me.GroupBox2.Controls.Add(Me.int_5)
        Me.GroupBox2.Controls.Add(Me.int_4)
        Me.GroupBox2.Controls.Add(Me.int_3)
        Me.GroupBox2.Controls.Add(Me.int_2)
        Me.GroupBox2.Controls.Add(Me.int_1)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 85)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(381, 208)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Intervallauswahl"
        '
        'cbo_höchster_ton
        '
        Me.cbo_höchster_ton.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_höchster_ton.FormattingEnabled = True
        Me.cbo_höchster_ton.Items.AddRange(New Object() {"C", "Cis", "D", "Dis", "E", "F", "Fis", "G", "Gis", "A", "Ais", "H", "c", "cis", "d", "dis", "e", "f", "fis", "g", "gis", "a", "ais", "h", "c'", "cis'", "d'", "dis'", "e'", "f'", "fis'", "g'", "gis'", "a'", "ais'", "h'", "c''", "cis''", "d''", "dis''", "e''", "f''", "fis''", "g''", "gis''", "a''", "ais''", "h''", "c'''", "cis'''", "d'''", "dis'''", "e'''", "f'''", "fis'''", "g'''", "gis'''", "a'''", "ais'''", "h'''", "c''''"})
        Me.cbo_höchster_ton.Location = New System.Drawing.Point(287, 171)
        Me.cbo_höchster_ton.Name = "cbo_höchster_ton"
        Me.cbo_höchster_ton.Size = New System.Drawing.Size(66, 21)
        Me.cbo_höchster_ton.TabIndex = 17
        '
        'cbo_tiefster_ton
        '
        Me.cbo_tiefster_ton.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_tiefster_ton.FormattingEnabled = True
        Me.cbo_tiefster_ton.Items.AddRange(New Object() {"C", "Cis", "D", "Dis", "E", "F", "Fis", "G", "Gis", "A", "Ais", "H", "c", "cis", "d", "dis", "e", "f", "fis", "g", "gis", "a", "ais", "h", "c'", "cis'", "d'", "dis'", "e'", "f'", "fis'", "g'", "gis'", "a'", "ais'", "h'", "c''", "cis''", "d''", "dis''", "e''", "f''", "fis''", "g''", "gis''", "a''", "ais''", "h''", "c'''", "cis'''", "d'''", "dis'''", "e'''", "f'''", "fis'''", "g'''", "gis'''", "a'''", "ais'''", "h'''", "c''''"})
        Me.cbo_tiefster_ton.Location = New System.Drawing.Point(195, 171)
        Me.cbo_tiefster_ton.Name = "cbo_tiefster_ton"
        Me.cbo_tiefster_ton.Size = New System.Drawing.Size(66, 21)
        Me.cbo_tiefster_ton.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(284, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Höchster Ton:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(194, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Tiefster Ton:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(192, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Richtung:"
        '
        'cbo_richtung
        '
        Me.cbo_richtung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_richtung.FormattingEnabled = True
        Me.cbo_richtung.Items.AddRange(New Object() {"Nur Aufwärts", "Nur Abwärts", "Aufwärts und Abwärts"})
        Me.cbo_richtung.Location = New System.Drawing.Point(195, 100)
        Me.cbo_richtung.Name = "cbo_richtung"
        Me.cbo_richtung.Size = New System.Drawing.Size(180, 21)
        Me.cbo_richtung.TabIndex = 5
        '
        'rdb_alle_intervalle
        '
        Me.rdb_alle_intervalle.AutoSize = True
        Me.rdb_alle_intervalle.Location = New System.Drawing.Point(195, 55)
        Me.rdb_alle_intervalle.Name = "rdb_alle_intervalle"
        Me.rdb_alle_intervalle.Size = New System.Drawing.Size(184, 17)
        Me.rdb_alle_intervalle.TabIndex = 12
        Me.rdb_alle_intervalle.TabStop = True
        Me.rdb_alle_intervalle.Text = "Reine, große und kleine Intervalle"
        Me.rdb_alle_intervalle.UseVisualStyleBackColor = True
        '
        'rdb_reine_intervalle
        '
        Me.rdb_reine_intervalle.AutoSize = True
        Me.rdb_reine_intervalle.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.rdb_reine_intervalle.Checked = True
        Me.rdb_reine_intervalle.Location = New System.Drawing.Point(195, 32)
        Me.rdb_reine_intervalle.Name = "rdb_reine_intervalle"
        Me.rdb_reine_intervalle.Size = New System.Drawing.Size(99, 17)
        Me.rdb_reine_intervalle.TabIndex = 12
        Me.rdb_reine_intervalle.TabStop = True
        Me.rdb_reine_intervalle.Text = "Reine Intervalle"
        Me.rdb_reine_intervalle.UseVisualStyleBackColor = True
        '
        'btn_alle_auswählen
        '
        Me.btn_alle_auswählen.Location = New System.Drawing.Point(6, 171)
        Me.btn_alle_auswählen.Name = "btn_alle_auswählen"
        Me.btn_alle_auswählen.Size = New System.Drawing.Size(141, 25)
        Me.btn_alle_auswählen.TabIndex = 11
        Me.btn_alle_auswählen.Text = "Alle Auswählen"
        Me.btn_alle_auswählen.UseVisualStyleBackColor = True
        '
        'int_trit
        '
        Me.int_trit.AutoSize = True
        Me.int_trit.Location = New System.Drawing.Point(86, 148)
        Me.int_trit.Name = "int_trit"
        Me.int_trit.Size = New System.Drawing.Size(64, 17)
        Me.int_trit.TabIndex = 10
        Me.int_trit.Text = "Tritonus"
        Me.int_trit.UseVisualStyleBackColor = True
        '
        'int_10
        '
        Me.int_10.AutoSize = True
        Me.int_10.Location = New System.Drawing.Point(86, 102)
        Me.int_10.Name = "int_10"
        Me.int_10.Size = New System.Drawing.Size(62, 17)
        Me.int_10.TabIndex = 9
        Me.int_10.Text = "Decime"
        Me.int_10.UseVisualStyleBackColor = True
        '
        'int_9
        '
        Me.int_9.AutoSize = True
        Me.int_9.Location = New System.Drawing.Point(86, 79)
        Me.int_9.Name = "int_9"
        Me.int_9.Size = New System.Drawing.Size(52, 17)
        Me.int_9.TabIndex = 8
        Me.int_9.Text = "None"
        Me.int_9.UseVisualStyleBackColor = True
        '
        'int_8
        '
        Me.int_8.AutoSize = True
        Me.int_8.Location = New System.Drawing.Point(86, 56)
        Me.int_8.Name = "int_8"
        Me.int_8.Size = New System.Drawing.Size(61, 17)
        Me.int_8.TabIndex = 7
        Me.int_8.Text = "Oktave"
        Me.int_8.UseVisualStyleBackColor = True
        '
        'int_7
        '
        Me.int_7.AutoSize = True
        Me.int_7.Location = New System.Drawing.Point(86, 33)
        Me.int_7.Name = "int_7"
        Me.int_7.Size = New System.Drawing.Size(64, 17)
        Me.int_7.TabIndex = 6
        Me.int_7.Text = "Septime"
        Me.int_7.UseVisualStyleBackColor = True
        '
        'int_6
        '
        Me.int_6.AutoSize = True
        Me.int_6.Location = New System.Drawing.Point(6, 148)
        Me.int_6.Name = "int_6"
        Me.int_6.Size = New System.Drawing.Size(53, 17)
        Me.int_6.TabIndex = 5
        Me.int_6.Text = "Sexte"
        Me.int_6.UseVisualStyleBackColor = True
        '
        'int_5
        '
        Me.int_5.AutoSize = True
        Me.int_5.Location = New System.Drawing.Point(6, 125)
        Me.int_5.Name = "int_5"
        Me.int_5.Size = New System.Drawing.Size(57, 17)
        Me.int_5.TabIndex = 4
        Me.int_5.Text = "Quinte"
        Me.int_5.UseVisualStyleBackColor = True
        '
        'int_4
        '
        Me.int_4.AutoSize = True
        Me.int_4.Location = New System.Drawing.Point(6, 102)
        Me.int_4.Name = "int_4"
        Me.int_4.Size = New System.Drawing.Size(58, 17)
        Me.int_4.TabIndex = 3
        Me.int_4.Text = "Quarte"
        Me.int_4.UseVisualStyleBackColor = True
        '
        'int_3
        '
        Me.int_3.AutoSize = True
        Me.int_3.Location = New System.Drawing.Point(6, 79)
        Me.int_3.Name = "int_3"
        Me.int_3.Size = New System.Drawing.Size(47, 17)
        Me.int_3.TabIndex = 2
        Me.int_3.Text = "Terz"
        Me.int_3.UseVisualStyleBackColor = True
        '
        'int_2
        '
        Me.int_2.AutoSize = True
        Me.int_2.Location = New System.Drawing.Point(6, 56)
        Me.int_2.Name = "int_2"
        Me.int_2.Size = New System.Drawing.Size(69, 17)
        Me.int_2.TabIndex = 1
        Me.int_2.Text = "Sekunde"
        Me.int_2.UseVisualStyleBackColor = True
        '
        'int_1
        '
        Me.int_1.AutoSize = True
        Me.int_1.Location = New System.Drawing.Point(6, 33)
        Me.int_1.Name = "int_1"
        Me.int_1.Size = New System.Drawing.Size(52, 17)
        Me.int_1.TabIndex = 0
        Me.int_1.Text = "Prime"
        Me.int_1.UseVisualStyleBackColor = True
        '
        'chk_einstellungen_merken
        '
        Me.chk_einstellungen_merken.AutoSize = True
        Me.chk_einstellungen_merken.Location = New System.Drawing.Point(19, 372)
        Me.chk_einstellungen_merken.Name = "chk_einstellungen_merken"
        Me.chk_einstellungen_merken.Size = New System.Drawing.Size(223, 17)
        Me.chk_einstellungen_merken.TabIndex = 2
        Me.chk_einstellungen_merken.Text = "Einstellungen für das nächste Mal merken"
        Me.chk_einstellungen_merken.UseVisualStyleBackColor = True
        '
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(310, 367)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 3
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbo_vorspielmodus)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 299)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(381, 62)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Vorspielmodus"
        '
        'cbo_vorspielmodus
        '
        Me.cbo_vorspielmodus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_vorspielmodus.FormattingEnabled = True
        Me.cbo_vorspielmodus.Items.AddRange(New Object() {"Erst einzeln, dann zusammen", "Erst zusammen, dann einzeln", "Nur einzeln", "Nur zusammen"})
        Me.cbo_vorspielmodus.Location = New System.Drawing.Point(8, 25)
        Me.cbo_vorspielmodus.Name = "cbo_vorspielmodus"
        Me.cbo_vorspielmodus.Size = New System.Drawing.Size(367, 21)
        Me.cbo_vorspielmodus.TabIndex = 17
        '
        'frm_intervalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(406, 403)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btn_starten)
        Me.Controls.Add(Me.chk_einstellungen_merken)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_intervalle"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Intervalldiktat"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbo_anzahl_intervalle As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents int_1 As System.Windows.Forms.CheckBox
    Friend WithEvents int_8 As System.Windows.Forms.CheckBox
    Friend WithEvents int_7 As System.Windows.Forms.CheckBox
    Friend WithEvents int_6 As System.Windows.Forms.CheckBox
    Friend WithEvents int_5 As System.Windows.Forms.CheckBox
    Friend WithEvents int_4 As System.Windows.Forms.CheckBox
    Friend WithEvents int_3 As System.Windows.Forms.CheckBox
    Friend WithEvents int_2 As System.Windows.Forms.CheckBox
    Friend WithEvents int_trit As System.Windows.Forms.CheckBox
    Friend WithEvents int_10 As System.Windows.Forms.CheckBox
    Friend WithEvents int_9 As System.Windows.Forms.CheckBox
    Friend WithEvents btn_alle_auswählen As System.Windows.Forms.Button
    Friend WithEvents rdb_alle_intervalle As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_reine_intervalle As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_pause As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chk_einstellungen_merken As System.Windows.Forms.CheckBox
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents cbo_richtung As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbo_höchster_ton As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_tiefster_ton As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_vorspielmodus As System.Windows.Forms.ComboBox
End Class
