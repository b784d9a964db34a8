<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_tonsatz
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lbl_Funktionen = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbo_schwierigkeit = New System.Windows.Forms.ComboBox
        Me.chk_einstellungen_merken = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.chk_öffnen = New System.Windows.Forms.CheckBox
        Me.lbl_datei = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(313, 173)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 12
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbl_Funktionen)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cbo_schwierigkeit)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 88)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(381, 79)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Schwierigkeit"
        '
        'lbl_Funktionen
        '
        Me.lbl_Funktionen.AutoSize = True
        Me.lbl_Funktionen.Location = New System.Drawing.Point(108, 54)
        Me.lbl_Funktionen.Name = "lbl_Funktionen"
        Me.lbl_Funktionen.Size = New System.Drawing.Size(195, 13)
        Me.lbl_Funktionen.TabIndex = 6
        Me.lbl_Funktionen.Text = "T,S,D,Tp,Sp,Dp,DD,Neap.,Trugschluss"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Funktionen:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(176, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "(1=Leicht...2=Schwer)"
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
        Me.cbo_schwierigkeit.Items.AddRange(New Object() {"1", "2"})
        Me.cbo_schwierigkeit.Location = New System.Drawing.Point(111, 19)
        Me.cbo_schwierigkeit.Name = "cbo_schwierigkeit"
        Me.cbo_schwierigkeit.Size = New System.Drawing.Size(59, 21)
        Me.cbo_schwierigkeit.TabIndex = 2
        '
        'chk_einstellungen_merken
        '
        Me.chk_einstellungen_merken.AutoSize = True
        Me.chk_einstellungen_merken.Location = New System.Drawing.Point(22, 178)
        Me.chk_einstellungen_merken.Name = "chk_einstellungen_merken"
        Me.chk_einstellungen_merken.Size = New System.Drawing.Size(223, 17)
        Me.chk_einstellungen_merken.TabIndex = 11
        Me.chk_einstellungen_merken.Text = "Einstellungen für das nächste Mal merken"
        Me.chk_einstellungen_merken.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.chk_öffnen)
        Me.GroupBox1.Controls.Add(Me.lbl_datei)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(381, 75)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Eigenen Tonsatz Öffnen"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(179, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(108, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Durchsuchen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chk_öffnen
        '
        Me.chk_öffnen.AutoSize = True
        Me.chk_öffnen.Location = New System.Drawing.Point(6, 21)
        Me.chk_öffnen.Name = "chk_öffnen"
        Me.chk_öffnen.Size = New System.Drawing.Size(162, 17)
        Me.chk_öffnen.TabIndex = 1
        Me.chk_öffnen.Text = "Eigenen Tonsatz verwenden"
        Me.chk_öffnen.UseVisualStyleBackColor = True
        '
        'lbl_datei
        '
        Me.lbl_datei.AutoSize = True
        Me.lbl_datei.Location = New System.Drawing.Point(6, 49)
        Me.lbl_datei.Name = "lbl_datei"
        Me.lbl_datei.Size = New System.Drawing.Size(0, 13)
        Me.lbl_datei.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "mslts"
        Me.OpenFileDialog1.Filter = "SyleLin Tonsatz|*.mslts"
        Me.OpenFileDialog1.Title = "Tonsatz Öffnen"
        '
        'frm_tonsatz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 205)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_starten)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.chk_einstellungen_merken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_tonsatz"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Tonsatz"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbo_schwierigkeit As System.Windows.Forms.ComboBox
    Friend WithEvents chk_einstellungen_merken As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Funktionen As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_öffnen As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_datei As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
