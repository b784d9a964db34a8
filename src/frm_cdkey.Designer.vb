<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_cdkey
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_cdkey))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_2 = New System.Windows.Forms.TextBox
        Me.txt_3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_5 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(409, 78)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "CD-Key:"
        '
        'txt_1
        '
        Me.txt_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_1.Location = New System.Drawing.Point(67, 128)
        Me.txt_1.MaxLength = 5
        Me.txt_1.Name = "txt_1"
        Me.txt_1.Size = New System.Drawing.Size(56, 20)
        Me.txt_1.TabIndex = 2
        Me.txt_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(125, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(10, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "-"
        '
        'txt_2
        '
        Me.txt_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_2.Location = New System.Drawing.Point(137, 128)
        Me.txt_2.MaxLength = 4
        Me.txt_2.Name = "txt_2"
        Me.txt_2.Size = New System.Drawing.Size(41, 20)
        Me.txt_2.TabIndex = 4
        Me.txt_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_3
        '
        Me.txt_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_3.Location = New System.Drawing.Point(194, 128)
        Me.txt_3.MaxLength = 4
        Me.txt_3.Name = "txt_3"
        Me.txt_3.Size = New System.Drawing.Size(41, 20)
        Me.txt_3.TabIndex = 6
        Me.txt_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(182, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(10, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "-"
        '
        'txt_4
        '
        Me.txt_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_4.Location = New System.Drawing.Point(251, 128)
        Me.txt_4.MaxLength = 4
        Me.txt_4.Name = "txt_4"
        Me.txt_4.Size = New System.Drawing.Size(41, 20)
        Me.txt_4.TabIndex = 8
        Me.txt_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(239, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(10, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "-"
        '
        'txt_5
        '
        Me.txt_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_5.Location = New System.Drawing.Point(310, 128)
        Me.txt_5.MaxLength = 4
        Me.txt_5.Name = "txt_5"
        Me.txt_5.Size = New System.Drawing.Size(41, 20)
        Me.txt_5.TabIndex = 10
        Me.txt_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(296, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(10, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "-"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(217, 165)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Okay"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(136, 165)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "Abbrechen"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frm_cdkey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(433, 193)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txt_5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txt_3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_cdkey"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CD-Key Eingabe"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
