<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_kadenzen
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbo_erweitert = New System.Windows.Forms.RadioButton()
        Me.cbo_normal = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbo_schwer = New System.Windows.Forms.RadioButton()
        Me.cbo_leicht = New System.Windows.Forms.RadioButton()
        Me.chk_einstellungen_merken = New System.Windows.Forms.CheckBox()
        Me.btn_starten = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cbo_beliebig = New System.Windows.Forms.RadioButton()
        Me.cbo_moll = New System.Windows.Forms.RadioButton()
        Me.cbo_dur = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbo_erweitert)
        Me.GroupBox1.Controls.Add(Me.cbo_normal)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(336, 84)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Umfang"
        '
        'cbo_erweitert
        '
        Me.cbo_erweitert.AutoSize = True
        Me.cbo_erweitert.Location = New System.Drawing.Point(7, 53)
        Me.cbo_erweitert.Name = "cbo_erweitert"
        Me.cbo_erweitert.Size = New System.Drawing.Size(223, 17)
        Me.cbo_erweitert.TabIndex = 1
        Me.cbo_erweitert.TabStop = True
        Me.cbo_erweitert.Text = "Erweiterte Kadenz (I, IV, VII, III, VI, II, V, I)"
        Me.cbo_erweitert.UseVisualStyleBackColor = True
        '
        'cbo_normal
        '
        Me.cbo_normal.AutoSize = True
        Me.cbo_normal.Location = New System.Drawing.Point(7, 30)
        Me.cbo_normal.Name = "cbo_normal"
        Me.cbo_normal.Size = New System.Drawing.Size(153, 17)
        Me.cbo_normal.TabIndex = 0
        Me.cbo_normal.TabStop = True
        Me.cbo_normal.Text = "Normale Kadenz (I, IV, V, I)"
        Me.cbo_normal.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbo_schwer)
        Me.GroupBox2.Controls.Add(Me.cbo_leicht)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 102)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(336, 84)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tonart"
        '
        'cbo_schwer
        '
        Me.cbo_schwer.AutoSize = True
        Me.cbo_schwer.Location = New System.Drawing.Point(7, 53)
        Me.cbo_schwer.Name = "cbo_schwer"
        Me.cbo_schwer.Size = New System.Drawing.Size(187, 17)
        Me.cbo_schwer.TabIndex = 1
        Me.cbo_schwer.TabStop = True
        Me.cbo_schwer.Text = "Schwer (bis zu sieben Vorzeichen)"
        Me.cbo_schwer.UseVisualStyleBackColor = True
        '
        'cbo_leicht
        '
        Me.cbo_leicht.AutoSize = True
        Me.cbo_leicht.Location = New System.Drawing.Point(7, 30)
        Me.cbo_leicht.Name = "cbo_leicht"
        Me.cbo_leicht.Size = New System.Drawing.Size(170, 17)
        Me.cbo_leicht.TabIndex = 0
        Me.cbo_leicht.TabStop = True
        Me.cbo_leicht.Text = "Leicht (bis zu zwei Vorzeichen)"
        Me.cbo_leicht.UseVisualStyleBackColor = True
        '
        'chk_einstellungen_merken
        '
        Me.chk_einstellungen_merken.AutoSize = True
        Me.chk_einstellungen_merken.Location = New System.Drawing.Point(12, 264)
        Me.chk_einstellungen_merken.Name = "chk_einstellungen_merken"
        Me.chk_einstellungen_merken.Size = New System.Drawing.Size(223, 17)
        Me.chk_einstellungen_merken.TabIndex = 11
        Me.chk_einstellungen_merken.Text = "Einstellungen für das nächste Mal merken"
        Me.chk_einstellungen_merken.UseVisualStyleBackColor = True
        '
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(266, 260)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 12
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbo_beliebig)
        Me.GroupBox3.Controls.Add(Me.cbo_moll)
        Me.GroupBox3.Controls.Add(Me.cbo_dur)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 192)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(336, 62)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tongeschlecht"
        '
        'cbo_beliebig
        '
        Me.cbo_beliebig.AutoSize = True
        Me.cbo_beliebig.Location = New System.Drawing.Point(199, 30)
        Me.cbo_beliebig.Name = "cbo_beliebig"
        Me.cbo_beliebig.Size = New System.Drawing.Size(62, 17)
        Me.cbo_beliebig.TabIndex = 2
        Me.cbo_beliebig.TabStop = True
        Me.cbo_beliebig.Text = "Beliebig"
        Me.cbo_beliebig.UseVisualStyleBackColor = True
        '
        'cbo_moll
        '
        Me.cbo_moll.AutoSize = True
        Me.cbo_moll.Location = New System.Drawing.Point(102, 30)
        Me.cbo_moll.Name = "cbo_moll"
        Me.cbo_moll.Size = New System.Drawing.Size(44, 17)
        Me.cbo_moll.TabIndex = 1
        Me.cbo_moll.TabStop = True
        Me.cbo_moll.Text = "Moll"
        Me.cbo_moll.UseVisualStyleBackColor = True
        '
        'cbo_dur
        '
        Me.cbo_dur.AutoSize = True
        Me.cbo_dur.Location = New System.Drawing.Point(7, 30)
        Me.cbo_dur.Name = "cbo_dur"
        Me.cbo_dur.Size = New System.Drawing.Size(42, 17)
        Me.cbo_dur.TabIndex = 0
        Me.cbo_dur.TabStop = True
        Me.cbo_dur.Text = "Dur"
        Me.cbo_dur.UseVisualStyleBackColor = True
        '
        'frm_kadenzen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 294)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.chk_einstellungen_merken)
        Me.Controls.Add(Me.btn_starten)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_kadenzen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kadenzen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_normal As System.Windows.Forms.RadioButton
    Friend WithEvents cbo_erweitert As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_leicht As System.Windows.Forms.RadioButton
    Friend WithEvents cbo_schwer As System.Windows.Forms.RadioButton
    Friend WithEvents chk_einstellungen_merken As System.Windows.Forms.CheckBox
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_beliebig As System.Windows.Forms.RadioButton
    Friend WithEvents cbo_moll As System.Windows.Forms.RadioButton
    Friend WithEvents cbo_dur As System.Windows.Forms.RadioButton
End Class
