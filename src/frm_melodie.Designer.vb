<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_melodie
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
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_notenwerte = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chk_vorzählen = New System.Windows.Forms.CheckBox()
        Me.txt_modus_anzeige = New System.Windows.Forms.TextBox()
        Me.cbo_modus = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbl_tempo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbo_taktart = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_pause = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_starten = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbl_sprünge = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbo_schwierigkeit = New System.Windows.Forms.ComboBox()
        Me.chk_einstellungen_merken = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbo_tonalität = New System.Windows.Forms.ComboBox()
        Me.chk_Kadenz = New System.Windows.Forms.CheckBox()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Tempo:"
        '
        'lbl_notenwerte
        '
        Me.lbl_notenwerte.AutoSize = True
        Me.lbl_notenwerte.Location = New System.Drawing.Point(108, 49)
        Me.lbl_notenwerte.Name = "lbl_notenwerte"
        Me.lbl_notenwerte.Size = New System.Drawing.Size(145, 13)
        Me.lbl_notenwerte.TabIndex = 6
        Me.lbl_notenwerte.Text = "Viertel, Halbe, Ganze, Triolen"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chk_Kadenz)
        Me.GroupBox3.Controls.Add(Me.chk_vorzählen)
        Me.GroupBox3.Controls.Add(Me.txt_modus_anzeige)
        Me.GroupBox3.Controls.Add(Me.cbo_modus)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 305)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(381, 185)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Vorspielmodus"
        '
        'chk_vorzählen
        '
        Me.chk_vorzählen.AutoSize = True
        Me.chk_vorzählen.Checked = True
        Me.chk_vorzählen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_vorzählen.Location = New System.Drawing.Point(10, 135)
        Me.chk_vorzählen.Name = "chk_vorzählen"
        Me.chk_vorzählen.Size = New System.Drawing.Size(204, 17)
        Me.chk_vorzählen.TabIndex = 5
        Me.chk_vorzählen.Text = "Beim ersten Mal einen Takt vorzählen"
        Me.chk_vorzählen.UseVisualStyleBackColor = True
        '
        'txt_modus_anzeige
        '
        Me.txt_modus_anzeige.Location = New System.Drawing.Point(10, 56)
        Me.txt_modus_anzeige.Multiline = True
        Me.txt_modus_anzeige.Name = "txt_modus_anzeige"
        Me.txt_modus_anzeige.ReadOnly = True
        Me.txt_modus_anzeige.Size = New System.Drawing.Size(364, 73)
        Me.txt_modus_anzeige.TabIndex = 3
        Me.txt_modus_anzeige.Text = "Takt 1-4, Takt 1, Takt 1, Takt 1-2, Takt 2, Takt 2-3, Takt 3, Takt 3-4, Takt 4, T" & _
            "akt 4, Takt 1-4"
        '
        'cbo_modus
        '
        Me.cbo_modus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_modus.FormattingEnabled = True
        Me.cbo_modus.Items.AddRange(New Object() {"Modus 1 (Standard)", "Modus 2", "Modus 3"})
        Me.cbo_modus.Location = New System.Drawing.Point(54, 29)
        Me.cbo_modus.Name = "cbo_modus"
        Me.cbo_modus.Size = New System.Drawing.Size(321, 21)
        Me.cbo_modus.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Modus:"
        '
        'lbl_tempo
        '
        Me.lbl_tempo.AutoSize = True
        Me.lbl_tempo.Location = New System.Drawing.Point(108, 76)
        Me.lbl_tempo.Name = "lbl_tempo"
        Me.lbl_tempo.Size = New System.Drawing.Size(50, 13)
        Me.lbl_tempo.TabIndex = 8
        Me.lbl_tempo.Text = "Langsam"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbo_taktart)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt_pause)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(381, 67)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Einstellungen"
        '
        'cbo_taktart
        '
        Me.cbo_taktart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_taktart.FormattingEnabled = True
        Me.cbo_taktart.Items.AddRange(New Object() {"Alle", "4/4", "3/4"})
        Me.cbo_taktart.Location = New System.Drawing.Point(215, 25)
        Me.cbo_taktart.Name = "cbo_taktart"
        Me.cbo_taktart.Size = New System.Drawing.Size(69, 21)
        Me.cbo_taktart.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(155, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Takt:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(93, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Sekunden"
        '
        'txt_pause
        '
        Me.txt_pause.Location = New System.Drawing.Point(56, 25)
        Me.txt_pause.MaxLength = 3
        Me.txt_pause.Name = "txt_pause"
        Me.txt_pause.Size = New System.Drawing.Size(31, 20)
        Me.txt_pause.TabIndex = 3
        Me.txt_pause.Text = "45"
        Me.txt_pause.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Pause:"
        '
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(312, 496)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 12
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbl_sprünge)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.lbl_tempo)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.lbl_notenwerte)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cbo_schwierigkeit)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 168)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(381, 131)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Schwierigkeit"
        '
        'lbl_sprünge
        '
        Me.lbl_sprünge.AutoSize = True
        Me.lbl_sprünge.Location = New System.Drawing.Point(108, 104)
        Me.lbl_sprünge.Name = "lbl_sprünge"
        Me.lbl_sprünge.Size = New System.Drawing.Size(61, 13)
        Me.lbl_sprünge.TabIndex = 10
        Me.lbl_sprünge.Text = "Bis Sekund"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 104)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 13)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Sprünge:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Notenwerte:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(176, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "(1=Leicht...10=Schwer)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Schwierigkeitsgrad:"
        '
        'cbo_schwierigkeit
        '
        Me.cbo_schwierigkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_schwierigkeit.FormattingEnabled = True
        Me.cbo_schwierigkeit.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cbo_schwierigkeit.Location = New System.Drawing.Point(111, 19)
        Me.cbo_schwierigkeit.Name = "cbo_schwierigkeit"
        Me.cbo_schwierigkeit.Size = New System.Drawing.Size(59, 21)
        Me.cbo_schwierigkeit.TabIndex = 2
        '
        'chk_einstellungen_merken
        '
        Me.chk_einstellungen_merken.AutoSize = True
        Me.chk_einstellungen_merken.Location = New System.Drawing.Point(13, 496)
        Me.chk_einstellungen_merken.Name = "chk_einstellungen_merken"
        Me.chk_einstellungen_merken.Size = New System.Drawing.Size(223, 17)
        Me.chk_einstellungen_merken.TabIndex = 11
        Me.chk_einstellungen_merken.Text = "Einstellungen für das nächste Mal merken"
        Me.chk_einstellungen_merken.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.cbo_tonalität)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 85)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(381, 77)
        Me.GroupBox4.TabIndex = 14
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tonalität"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Tonalität:"
        '
        'cbo_tonalität
        '
        Me.cbo_tonalität.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_tonalität.FormattingEnabled = True
        Me.cbo_tonalität.Items.AddRange(New Object() {"Tonal", "Freitonal"})
        Me.cbo_tonalität.Location = New System.Drawing.Point(96, 24)
        Me.cbo_tonalität.Name = "cbo_tonalität"
        Me.cbo_tonalität.Size = New System.Drawing.Size(165, 21)
        Me.cbo_tonalität.TabIndex = 4
        '
        'chk_Kadenz
        '
        Me.chk_Kadenz.AutoSize = True
        Me.chk_Kadenz.Location = New System.Drawing.Point(10, 159)
        Me.chk_Kadenz.Name = "chk_Kadenz"
        Me.chk_Kadenz.Size = New System.Drawing.Size(309, 17)
        Me.chk_Kadenz.TabIndex = 6
        Me.chk_Kadenz.Text = "Zu beginn die Kadenz in der entsprechenden Tonart spielen"
        Me.chk_Kadenz.UseVisualStyleBackColor = True
        '
        'frm_melodie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 529)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_starten)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.chk_einstellungen_merken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_melodie"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Melodiediktat"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_notenwerte As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_modus_anzeige As System.Windows.Forms.TextBox
    Friend WithEvents cbo_modus As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbl_tempo As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_pause As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbo_schwierigkeit As System.Windows.Forms.ComboBox
    Friend WithEvents chk_einstellungen_merken As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbo_tonalität As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_sprünge As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbo_taktart As System.Windows.Forms.ComboBox
    Friend WithEvents chk_vorzählen As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Kadenz As System.Windows.Forms.CheckBox
End Class
