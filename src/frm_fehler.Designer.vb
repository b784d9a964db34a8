<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_fehler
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
        Me.pic_error = New System.Windows.Forms.PictureBox
        Me.lbl_fehlertitel = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbl_beschreibung = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbl_behebung = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        CType(Me.pic_error, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic_error
        '
        Me.pic_error.Location = New System.Drawing.Point(12, 21)
        Me.pic_error.Name = "pic_error"
        Me.pic_error.Size = New System.Drawing.Size(16, 16)
        Me.pic_error.TabIndex = 0
        Me.pic_error.TabStop = False
        '
        'lbl_fehlertitel
        '
        Me.lbl_fehlertitel.AutoSize = True
        Me.lbl_fehlertitel.Location = New System.Drawing.Point(34, 23)
        Me.lbl_fehlertitel.Name = "lbl_fehlertitel"
        Me.lbl_fehlertitel.Size = New System.Drawing.Size(262, 13)
        Me.lbl_fehlertitel.TabIndex = 1
        Me.lbl_fehlertitel.Text = "Es ist ein Fehler im Programm SyleLin aufgetreten"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Fehlerbeschreibung:"
        '
        'lbl_beschreibung
        '
        Me.lbl_beschreibung.BackColor = System.Drawing.Color.White
        Me.lbl_beschreibung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_beschreibung.Location = New System.Drawing.Point(12, 103)
        Me.lbl_beschreibung.Name = "lbl_beschreibung"
        Me.lbl_beschreibung.Size = New System.Drawing.Size(284, 76)
        Me.lbl_beschreibung.TabIndex = 3
        Me.lbl_beschreibung.Text = "Label2"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 194)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Fehlerbehebung:"
        '
        'lbl_behebung
        '
        Me.lbl_behebung.BackColor = System.Drawing.Color.White
        Me.lbl_behebung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_behebung.Location = New System.Drawing.Point(12, 219)
        Me.lbl_behebung.Name = "lbl_behebung"
        Me.lbl_behebung.Size = New System.Drawing.Size(284, 46)
        Me.lbl_behebung.TabIndex = 5
        Me.lbl_behebung.Text = "Label2"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(93, 276)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(102, 23)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "Schließen"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'frm_fehler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 306)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.lbl_behebung)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl_beschreibung)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_fehlertitel)
        Me.Controls.Add(Me.pic_error)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_fehler"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SyleLin Fehlerbehandlung"
        CType(Me.pic_error, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pic_error As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_fehlertitel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_beschreibung As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_behebung As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
