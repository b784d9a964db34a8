<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_akkorde_ablesen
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
        Me.cbo_anzahl_intervalle = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chk_einstellungen_merken = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lst_akkorde = New System.Windows.Forms.CheckedListBox
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.btn_alle_auswählen = New System.Windows.Forms.Button
        Me.btn_starten = New System.Windows.Forms.Button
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
        Me.GroupBox1.Size = New System.Drawing.Size(378, 67)
        Me.GroupBox1.TabIndex = 9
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
        Me.Label1.Location = New System.Drawing.Point(4, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Anzahl:"
        '
        'chk_einstellungen_merken
        '
        Me.chk_einstellungen_merken.AutoSize = True
        Me.chk_einstellungen_merken.Location = New System.Drawing.Point(19, 346)
        Me.chk_einstellungen_merken.Name = "chk_einstellungen_merken"
        Me.chk_einstellungen_merken.Size = New System.Drawing.Size(223, 17)
        Me.chk_einstellungen_merken.TabIndex = 11
        Me.chk_einstellungen_merken.Text = "Einstellungen für das nächste Mal merken"
        Me.chk_einstellungen_merken.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lst_akkorde)
        Me.GroupBox2.Controls.Add(Me.RadioButton6)
        Me.GroupBox2.Controls.Add(Me.RadioButton5)
        Me.GroupBox2.Controls.Add(Me.btn_alle_auswählen)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 85)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(377, 250)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Akkordauswahl"
        '
        'lst_akkorde
        '
        Me.lst_akkorde.BackColor = System.Drawing.SystemColors.Control
        Me.lst_akkorde.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lst_akkorde.CheckOnClick = True
        Me.lst_akkorde.ColumnWidth = 80
        Me.lst_akkorde.FormattingEnabled = True
        Me.lst_akkorde.Items.AddRange(New Object() {"dur", "m", "7", "m7", "maj7", "sus4", "b5", "dim", "aug", "m6", "6", "7sus4", "m79", "maj79", "maj713", "maj7#5", "maj7#59", "m maj7", "m maj79", "maj7b5", "m7b5", "aug7", "69", "m69", "79", "7b9", "713", "7b13"})
        Me.lst_akkorde.Location = New System.Drawing.Point(6, 32)
        Me.lst_akkorde.MultiColumn = True
        Me.lst_akkorde.Name = "lst_akkorde"
        Me.lst_akkorde.Size = New System.Drawing.Size(363, 120)
        Me.lst_akkorde.TabIndex = 13
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(168, 217)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(181, 17)
        Me.RadioButton6.TabIndex = 12
        Me.RadioButton6.Text = "Grundstellung und Umkehrungen"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Location = New System.Drawing.Point(6, 217)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(90, 17)
        Me.RadioButton5.TabIndex = 12
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Grundstellung"
        Me.RadioButton5.UseVisualStyleBackColor = True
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
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(308, 341)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 12
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'frm_akkorde_ablesen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(402, 372)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chk_einstellungen_merken)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btn_starten)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_akkorde_ablesen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Akkorde ablesen"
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
    Friend WithEvents chk_einstellungen_merken As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents btn_alle_auswählen As System.Windows.Forms.Button
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents lst_akkorde As System.Windows.Forms.CheckedListBox
End Class
