<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_andere_tonleitern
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
        Me.chk_einstellungen_merken = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lst_Tonleitern = New System.Windows.Forms.CheckedListBox()
        Me.cbo_schwer = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbo_leicht = New System.Windows.Forms.RadioButton()
        Me.btn_starten = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chk_einstellungen_merken
        '
        Me.chk_einstellungen_merken.AutoSize = True
        Me.chk_einstellungen_merken.Location = New System.Drawing.Point(12, 216)
        Me.chk_einstellungen_merken.Name = "chk_einstellungen_merken"
        Me.chk_einstellungen_merken.Size = New System.Drawing.Size(223, 17)
        Me.chk_einstellungen_merken.TabIndex = 19
        Me.chk_einstellungen_merken.Text = "Einstellungen für das nächste Mal merken"
        Me.chk_einstellungen_merken.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lst_Tonleitern)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(336, 103)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tonleiterauswahl"
        '
        'lst_Tonleitern
        '
        Me.lst_Tonleitern.BackColor = System.Drawing.SystemColors.Control
        Me.lst_Tonleitern.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lst_Tonleitern.CheckOnClick = True
        Me.lst_Tonleitern.ColumnWidth = 120
        Me.lst_Tonleitern.FormattingEnabled = True
        Me.lst_Tonleitern.Items.AddRange(New Object() {"Pentatonik", "Bluestonleiter", "Ganztonleiter", "Misheberakh", "Spanische Tonleiter"})
        Me.lst_Tonleitern.Location = New System.Drawing.Point(6, 29)
        Me.lst_Tonleitern.MultiColumn = True
        Me.lst_Tonleitern.Name = "lst_Tonleitern"
        Me.lst_Tonleitern.Size = New System.Drawing.Size(324, 60)
        Me.lst_Tonleitern.TabIndex = 2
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbo_schwer)
        Me.GroupBox2.Controls.Add(Me.cbo_leicht)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 121)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(336, 84)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tonart"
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
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(266, 211)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(82, 25)
        Me.btn_starten.TabIndex = 20
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'frm_andere_tonleitern
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(363, 247)
        Me.Controls.Add(Me.chk_einstellungen_merken)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btn_starten)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_andere_tonleitern"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Spezielle Tonleitern"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chk_einstellungen_merken As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lst_Tonleitern As System.Windows.Forms.CheckedListBox
    Friend WithEvents cbo_schwer As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_leicht As System.Windows.Forms.RadioButton
    Friend WithEvents btn_starten As System.Windows.Forms.Button
End Class
