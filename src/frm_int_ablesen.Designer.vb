<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_int_ablesen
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbo_anzahl_intervalle = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_starten = New System.Windows.Forms.Button
        Me.chk_einstellungen_merken = New System.Windows.Forms.CheckBox
        Me.rdb_alle_intervalle = New System.Windows.Forms.RadioButton
        Me.rdb_reine_intervalle = New System.Windows.Forms.RadioButton
        Me.btn_alle_auswählen = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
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
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbo_anzahl_intervalle)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(381, 67)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Einstellungen"
        '
        'cbo_anzahl_intervalle
        '
        Me.cbo_anzahl_intervalle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_anzahl_intervalle.FormattingEnabled = True
        Me.cbo_anzahl_intervalle.Items.AddRange(New Object() {"4", "5", "6", "7", "8"})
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
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(311, 399)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 8
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'chk_einstellungen_merken
        '
        Me.chk_einstellungen_merken.AutoSize = True
        Me.chk_einstellungen_merken.Location = New System.Drawing.Point(21, 404)
        Me.chk_einstellungen_merken.Name = "chk_einstellungen_merken"
        Me.chk_einstellungen_merken.Size = New System.Drawing.Size(223, 17)
        Me.chk_einstellungen_merken.TabIndex = 7
        Me.chk_einstellungen_merken.Text = "Einstellungen für das nächste Mal merken"
        Me.chk_einstellungen_merken.UseVisualStyleBackColor = True
        '
        'rdb_alle_intervalle
        '
        Me.rdb_alle_intervalle.AutoSize = True
        Me.rdb_alle_intervalle.Location = New System.Drawing.Point(8, 236)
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
        Me.rdb_reine_intervalle.Location = New System.Drawing.Point(8, 213)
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Controls.Add(Me.rdb_alle_intervalle)
        Me.GroupBox2.Controls.Add(Me.rdb_reine_intervalle)
        Me.GroupBox2.Controls.Add(Me.btn_alle_auswählen)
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
        Me.GroupBox2.Size = New System.Drawing.Size(381, 308)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Intervallauswahl"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 259)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(306, 17)
        Me.RadioButton1.TabIndex = 13
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Reine, große, kleine, übermäßige und verminderte Intervalle"
        Me.RadioButton1.UseVisualStyleBackColor = True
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
        'frm_int_ablesen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 435)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_starten)
        Me.Controls.Add(Me.chk_einstellungen_merken)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_int_ablesen"
        Me.ShowInTaskbar = False
        Me.Text = "Intervalle Ablesen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_anzahl_intervalle As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents chk_einstellungen_merken As System.Windows.Forms.CheckBox
    Friend WithEvents rdb_alle_intervalle As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_reine_intervalle As System.Windows.Forms.RadioButton
    Friend WithEvents btn_alle_auswählen As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents int_10 As System.Windows.Forms.CheckBox
    Friend WithEvents int_9 As System.Windows.Forms.CheckBox
    Friend WithEvents int_8 As System.Windows.Forms.CheckBox
    Friend WithEvents int_7 As System.Windows.Forms.CheckBox
    Friend WithEvents int_6 As System.Windows.Forms.CheckBox
    Friend WithEvents int_5 As System.Windows.Forms.CheckBox
    Friend WithEvents int_4 As System.Windows.Forms.CheckBox
    Friend WithEvents int_3 As System.Windows.Forms.CheckBox
    Friend WithEvents int_2 As System.Windows.Forms.CheckBox
    Friend WithEvents int_1 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
End Class
