<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_funktionen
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
        Me.rdb_beides = New System.Windows.Forms.RadioButton
        Me.rdb_moll = New System.Windows.Forms.RadioButton
        Me.rdb_dur = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rdb_3 = New System.Windows.Forms.RadioButton
        Me.rdb_2 = New System.Windows.Forms.RadioButton
        Me.rdb_1 = New System.Windows.Forms.RadioButton
        Me.chk_einstellungen_merken = New System.Windows.Forms.CheckBox
        Me.btn_starten = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_pause = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbo_anzahl_intervalle = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.rdb_fb2 = New System.Windows.Forms.RadioButton
        Me.rdb_fb1 = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdb_beides)
        Me.GroupBox1.Controls.Add(Me.rdb_moll)
        Me.GroupBox1.Controls.Add(Me.rdb_dur)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 85)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(353, 61)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tonart"
        '
        'rdb_beides
        '
        Me.rdb_beides.AutoSize = True
        Me.rdb_beides.Location = New System.Drawing.Point(130, 31)
        Me.rdb_beides.Name = "rdb_beides"
        Me.rdb_beides.Size = New System.Drawing.Size(57, 17)
        Me.rdb_beides.TabIndex = 2
        Me.rdb_beides.Text = "Beides"
        Me.rdb_beides.UseVisualStyleBackColor = True
        '
        'rdb_moll
        '
        Me.rdb_moll.AutoSize = True
        Me.rdb_moll.Location = New System.Drawing.Point(67, 31)
        Me.rdb_moll.Name = "rdb_moll"
        Me.rdb_moll.Size = New System.Drawing.Size(44, 17)
        Me.rdb_moll.TabIndex = 1
        Me.rdb_moll.Text = "Moll"
        Me.rdb_moll.UseVisualStyleBackColor = True
        '
        'rdb_dur
        '
        Me.rdb_dur.AutoSize = True
        Me.rdb_dur.Checked = True
        Me.rdb_dur.Location = New System.Drawing.Point(6, 31)
        Me.rdb_dur.Name = "rdb_dur"
        Me.rdb_dur.Size = New System.Drawing.Size(42, 17)
        Me.rdb_dur.TabIndex = 0
        Me.rdb_dur.TabStop = True
        Me.rdb_dur.Text = "Dur"
        Me.rdb_dur.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdb_3)
        Me.GroupBox2.Controls.Add(Me.rdb_2)
        Me.GroupBox2.Controls.Add(Me.rdb_1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 152)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(353, 111)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Funktionen"
        '
        'rdb_3
        '
        Me.rdb_3.AutoSize = True
        Me.rdb_3.Location = New System.Drawing.Point(6, 76)
        Me.rdb_3.Name = "rdb_3"
        Me.rdb_3.Size = New System.Drawing.Size(246, 17)
        Me.rdb_3.TabIndex = 2
        Me.rdb_3.Text = "Erweiterte Kadenz (T,S,D,Tp,Sp,Dp,Sn,tG,DD)"
        Me.rdb_3.UseVisualStyleBackColor = True
        '
        'rdb_2
        '
        Me.rdb_2.AutoSize = True
        Me.rdb_2.Location = New System.Drawing.Point(6, 53)
        Me.rdb_2.Name = "rdb_2"
        Me.rdb_2.Size = New System.Drawing.Size(197, 17)
        Me.rdb_2.TabIndex = 1
        Me.rdb_2.Text = "Erweiterte Kadenz (T,S,D,Tp,Sp,Dp)"
        Me.rdb_2.UseVisualStyleBackColor = True
        '
        'rdb_1
        '
        Me.rdb_1.AutoSize = True
        Me.rdb_1.Checked = True
        Me.rdb_1.Location = New System.Drawing.Point(6, 30)
        Me.rdb_1.Name = "rdb_1"
        Me.rdb_1.Size = New System.Drawing.Size(126, 17)
        Me.rdb_1.TabIndex = 0
        Me.rdb_1.TabStop = True
        Me.rdb_1.Text = "Grundkadenz (T,S,D)"
        Me.rdb_1.UseVisualStyleBackColor = True
        '
        'chk_einstellungen_merken
        '
        Me.chk_einstellungen_merken.AutoSize = True
        Me.chk_einstellungen_merken.Location = New System.Drawing.Point(12, 366)
        Me.chk_einstellungen_merken.Name = "chk_einstellungen_merken"
        Me.chk_einstellungen_merken.Size = New System.Drawing.Size(223, 17)
        Me.chk_einstellungen_merken.TabIndex = 8
        Me.chk_einstellungen_merken.Text = "Einstellungen für das nächste Mal merken"
        Me.chk_einstellungen_merken.UseVisualStyleBackColor = True
        '
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(283, 361)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 9
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txt_pause)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.cbo_anzahl_intervalle)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(353, 67)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Einstellungen"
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
        Me.Label1.Location = New System.Drawing.Point(4, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Anzahl:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rdb_fb2)
        Me.GroupBox4.Controls.Add(Me.rdb_fb1)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 269)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(353, 86)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Aufgabenstellung"
        '
        'rdb_fb2
        '
        Me.rdb_fb2.AutoSize = True
        Me.rdb_fb2.Location = New System.Drawing.Point(6, 54)
        Me.rdb_fb2.Name = "rdb_fb2"
        Me.rdb_fb2.Size = New System.Drawing.Size(248, 17)
        Me.rdb_fb2.TabIndex = 1
        Me.rdb_fb2.Text = "Funktionsbezeichnung und Grundton erkennen"
        Me.rdb_fb2.UseVisualStyleBackColor = True
        '
        'rdb_fb1
        '
        Me.rdb_fb1.AutoSize = True
        Me.rdb_fb1.Checked = True
        Me.rdb_fb1.Location = New System.Drawing.Point(6, 30)
        Me.rdb_fb1.Name = "rdb_fb1"
        Me.rdb_fb1.Size = New System.Drawing.Size(200, 17)
        Me.rdb_fb1.TabIndex = 0
        Me.rdb_fb1.TabStop = True
        Me.rdb_fb1.Text = "Nur Funktionsbezeichnung erkennen"
        Me.rdb_fb1.UseVisualStyleBackColor = True
        '
        'frm_funktionen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(377, 395)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.chk_einstellungen_merken)
        Me.Controls.Add(Me.btn_starten)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_funktionen"
        Me.ShowInTaskbar = False
        Me.Text = "Funktionen hören"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_moll As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_dur As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_beides As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_2 As System.Windows.Forms.RadioButton
    Friend WithEvents chk_einstellungen_merken As System.Windows.Forms.CheckBox
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_pause As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbo_anzahl_intervalle As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_fb2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_fb1 As System.Windows.Forms.RadioButton
End Class
