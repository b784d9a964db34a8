<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_hörbeispiele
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
        Me.chk_einstellungen_merken = New System.Windows.Forms.CheckBox
        Me.btn_starten = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_pause = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbo_anzahl_intervalle = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chk_einstellungen_merken
        '
        Me.chk_einstellungen_merken.AutoSize = True
        Me.chk_einstellungen_merken.Location = New System.Drawing.Point(12, 80)
        Me.chk_einstellungen_merken.Name = "chk_einstellungen_merken"
        Me.chk_einstellungen_merken.Size = New System.Drawing.Size(223, 17)
        Me.chk_einstellungen_merken.TabIndex = 10
        Me.chk_einstellungen_merken.Text = "Einstellungen für das nächste Mal merken"
        Me.chk_einstellungen_merken.UseVisualStyleBackColor = True
        '
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(252, 75)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 11
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txt_pause)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cbo_anzahl_intervalle)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(323, 64)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Einstellungen"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(257, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Sekunden"
        '
        'txt_pause
        '
        Me.txt_pause.Location = New System.Drawing.Point(220, 27)
        Me.txt_pause.MaxLength = 3
        Me.txt_pause.Name = "txt_pause"
        Me.txt_pause.Size = New System.Drawing.Size(31, 20)
        Me.txt_pause.TabIndex = 8
        Me.txt_pause.Text = "10"
        Me.txt_pause.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(174, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Pause:"
        '
        'cbo_anzahl_intervalle
        '
        Me.cbo_anzahl_intervalle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_anzahl_intervalle.FormattingEnabled = True
        Me.cbo_anzahl_intervalle.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cbo_anzahl_intervalle.Location = New System.Drawing.Point(118, 27)
        Me.cbo_anzahl_intervalle.Name = "cbo_anzahl_intervalle"
        Me.cbo_anzahl_intervalle.Size = New System.Drawing.Size(41, 21)
        Me.cbo_anzahl_intervalle.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Anzahl Vorspiele:"
        '
        'frm_hörbeispiele
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(346, 111)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.chk_einstellungen_merken)
        Me.Controls.Add(Me.btn_starten)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_hörbeispiele"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Hörbeispiele"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chk_einstellungen_merken As System.Windows.Forms.CheckBox
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_pause As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbo_anzahl_intervalle As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
