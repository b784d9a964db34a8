<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_tonsatzeditor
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cbo_geschlecht = New System.Windows.Forms.ComboBox
        Me.cbo_vorzeichen = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbo_taktart = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbo_geschlecht)
        Me.GroupBox2.Controls.Add(Me.cbo_vorzeichen)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cbo_taktart)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(287, 91)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Eigenschaften"
        '
        'cbo_geschlecht
        '
        Me.cbo_geschlecht.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_geschlecht.FormattingEnabled = True
        Me.cbo_geschlecht.Items.AddRange(New Object() {"Dur", "Moll"})
        Me.cbo_geschlecht.Location = New System.Drawing.Point(225, 25)
        Me.cbo_geschlecht.Name = "cbo_geschlecht"
        Me.cbo_geschlecht.Size = New System.Drawing.Size(56, 21)
        Me.cbo_geschlecht.TabIndex = 5
        '
        'cbo_vorzeichen
        '
        Me.cbo_vorzeichen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_vorzeichen.FormattingEnabled = True
        Me.cbo_vorzeichen.Items.AddRange(New Object() {"4b", "3b", "2b", "1b", "0", "1#", "2#", "3#", "4#"})
        Me.cbo_vorzeichen.Location = New System.Drawing.Point(73, 25)
        Me.cbo_vorzeichen.Name = "cbo_vorzeichen"
        Me.cbo_vorzeichen.Size = New System.Drawing.Size(56, 21)
        Me.cbo_vorzeichen.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Taktart:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(140, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Tongeschlecht:"
        '
        'cbo_taktart
        '
        Me.cbo_taktart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_taktart.FormattingEnabled = True
        Me.cbo_taktart.Items.AddRange(New Object() {"44", "22", "34", "68"})
        Me.cbo_taktart.Location = New System.Drawing.Point(73, 51)
        Me.cbo_taktart.Name = "cbo_taktart"
        Me.cbo_taktart.Size = New System.Drawing.Size(56, 21)
        Me.cbo_taktart.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Vorzeichen:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(224, 109)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Okay"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frm_tonsatzeditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 141)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_tonsatzeditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Neuer Tonsatz"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cbo_taktart As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbo_vorzeichen As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_geschlecht As System.Windows.Forms.ComboBox
End Class
