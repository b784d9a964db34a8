<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_transponierende_instrumente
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
        Me.btn_starten = New System.Windows.Forms.Button
        Me.chk_einstellungen_merken = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.lst_ausgang = New System.Windows.Forms.CheckedListBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.lst_ziel = New System.Windows.Forms.CheckedListBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chk_vorzeichen = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(305, 456)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 14
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'chk_einstellungen_merken
        '
        Me.chk_einstellungen_merken.AutoSize = True
        Me.chk_einstellungen_merken.Location = New System.Drawing.Point(12, 461)
        Me.chk_einstellungen_merken.Name = "chk_einstellungen_merken"
        Me.chk_einstellungen_merken.Size = New System.Drawing.Size(223, 17)
        Me.chk_einstellungen_merken.TabIndex = 13
        Me.chk_einstellungen_merken.Text = "Einstellungen für das nächste Mal merken"
        Me.chk_einstellungen_merken.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lst_ausgang)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(375, 176)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ausgangsinstrument"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 142)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Alles auswählen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lst_ausgang
        '
        Me.lst_ausgang.BackColor = System.Drawing.SystemColors.Control
        Me.lst_ausgang.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lst_ausgang.CheckOnClick = True
        Me.lst_ausgang.ColumnWidth = 150
        Me.lst_ausgang.FormattingEnabled = True
        Me.lst_ausgang.Items.AddRange(New Object() {"Klingend in C", "Klarinette in B", "Horn in F", "Trompete in B", "Tenorhorn in B", "Oboe d'amore in A", "Klarinette in A", "Englischhorn in F", "Sopran-Saxophon in B", "Alt-Saxophon in Es", "Tenor-Saxophon in B", "Bariton-Saxophon in Es"})
        Me.lst_ausgang.Location = New System.Drawing.Point(6, 31)
        Me.lst_ausgang.MultiColumn = True
        Me.lst_ausgang.Name = "lst_ausgang"
        Me.lst_ausgang.Size = New System.Drawing.Size(363, 105)
        Me.lst_ausgang.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.lst_ziel)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 194)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(375, 179)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Zielinstrument"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(6, 145)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Alles auswählen"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lst_ziel
        '
        Me.lst_ziel.BackColor = System.Drawing.SystemColors.Control
        Me.lst_ziel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lst_ziel.CheckOnClick = True
        Me.lst_ziel.ColumnWidth = 150
        Me.lst_ziel.FormattingEnabled = True
        Me.lst_ziel.Items.AddRange(New Object() {"Klingend in C", "Klarinette in B", "Horn in F", "Trompete in B", "Tenorhorn in B", "Oboe d'amore in A", "Klarinette in A", "Englischhorn in F", "Sopran-Saxophon in B", "Alt-Saxophon in Es", "Tenor-Saxophon in B", "Bariton-Saxophon in Es"})
        Me.lst_ziel.Location = New System.Drawing.Point(6, 34)
        Me.lst_ziel.MultiColumn = True
        Me.lst_ziel.Name = "lst_ziel"
        Me.lst_ziel.Size = New System.Drawing.Size(363, 105)
        Me.lst_ziel.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chk_vorzeichen)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 379)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(375, 71)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Vorzeichen"
        '
        'chk_vorzeichen
        '
        Me.chk_vorzeichen.AutoSize = True
        Me.chk_vorzeichen.Location = New System.Drawing.Point(6, 28)
        Me.chk_vorzeichen.Name = "chk_vorzeichen"
        Me.chk_vorzeichen.Size = New System.Drawing.Size(326, 30)
        Me.chk_vorzeichen.TabIndex = 0
        Me.chk_vorzeichen.Text = "Die Vorzeichen für das Zielinstrument müssen manuell und nicht" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "automatisch g" & _
            "esetzt werden."
        Me.chk_vorzeichen.UseVisualStyleBackColor = True
        '
        'frm_transponierende_instrumente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 491)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_starten)
        Me.Controls.Add(Me.chk_einstellungen_merken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_transponierende_instrumente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transponierende Instrumente"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents chk_einstellungen_merken As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lst_ausgang As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lst_ziel As System.Windows.Forms.CheckedListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_vorzeichen As System.Windows.Forms.CheckBox
End Class
