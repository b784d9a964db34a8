<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NotenControl2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotenControl2))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btn_ganze = New System.Windows.Forms.ToolStripButton()
        Me.btn_halbe = New System.Windows.Forms.ToolStripButton()
        Me.btn_viertel = New System.Windows.Forms.ToolStripButton()
        Me.btn_achtel = New System.Windows.Forms.ToolStripButton()
        Me.btn_sechzehntel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_punktierung = New System.Windows.Forms.ToolStripButton()
        Me.btn_triole = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_b = New System.Windows.Forms.ToolStripButton()
        Me.btn_kreuz = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.lbl_note = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_drucken = New System.Windows.Forms.ToolStripButton()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ganze, Me.btn_halbe, Me.btn_viertel, Me.btn_achtel, Me.btn_sechzehntel, Me.ToolStripSeparator1, Me.btn_punktierung, Me.btn_triole, Me.ToolStripButton1, Me.ToolStripSeparator2, Me.btn_b, Me.btn_kreuz, Me.ToolStripSeparator3, Me.lbl_note, Me.ToolStripSeparator6, Me.ToolStripButton10, Me.ToolStripButton11, Me.ToolStripSeparator4, Me.ToolStripButton2, Me.ToolStripButton13, Me.ToolStripSeparator5, Me.ToolStripButton14, Me.ToolStripSeparator7, Me.btn_drucken})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(794, 37)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_ganze
        '
        Me.btn_ganze.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_ganze.Font = New System.Drawing.Font("Bach", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_ganze.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ganze.Name = "btn_ganze"
        Me.btn_ganze.Size = New System.Drawing.Size(28, 34)
        Me.btn_ganze.Text = "¬"
        Me.btn_ganze.ToolTipText = "Ganze Note"
        '
        'btn_halbe
        '
        Me.btn_halbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_halbe.Font = New System.Drawing.Font("Bach", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_halbe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_halbe.Name = "btn_halbe"
        Me.btn_halbe.Size = New System.Drawing.Size(25, 34)
        Me.btn_halbe.Text = "°"
        Me.btn_halbe.ToolTipText = "Halbe Note"
        '
        'btn_viertel
        '
        Me.btn_viertel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_viertel.Font = New System.Drawing.Font("Bach", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_viertel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_viertel.Name = "btn_viertel"
        Me.btn_viertel.Size = New System.Drawing.Size(25, 34)
        Me.btn_viertel.Text = "±"
        Me.btn_viertel.ToolTipText = "Viertel Note"
        '
        'btn_achtel
        '
        Me.btn_achtel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_achtel.Font = New System.Drawing.Font("Bach", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_achtel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_achtel.Name = "btn_achtel"
        Me.btn_achtel.Size = New System.Drawing.Size(25, 34)
        Me.btn_achtel.Text = "Ä"
        Me.btn_achtel.ToolTipText = "Achtel Note"
        '
        'btn_sechzehntel
        '
        Me.btn_sechzehntel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_sechzehntel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_sechzehntel.Font = New System.Drawing.Font("Bach", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_sechzehntel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_sechzehntel.Name = "btn_sechzehntel"
        Me.btn_sechzehntel.Size = New System.Drawing.Size(25, 34)
        Me.btn_sechzehntel.Text = "Å"
        Me.btn_sechzehntel.ToolTipText = "Sechzehntel Note"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 37)
        '
        'btn_punktierung
        '
        Me.btn_punktierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_punktierung.Font = New System.Drawing.Font("Bach", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_punktierung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_punktierung.Name = "btn_punktierung"
        Me.btn_punktierung.Size = New System.Drawing.Size(23, 34)
        Me.btn_punktierung.Text = "."
        Me.btn_punktierung.ToolTipText = "Punktierung hinzufügen"
        '
        'btn_triole
        '
        Me.btn_triole.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_triole.Font = New System.Drawing.Font("Bach", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_triole.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_triole.Name = "btn_triole"
        Me.btn_triole.Size = New System.Drawing.Size(23, 34)
        Me.btn_triole.ToolTipText = "Triole hinzufügen"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Font = New System.Drawing.Font("Bach", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(37, 34)
        Me.ToolStripButton1.Text = "¯"
        Me.ToolStripButton1.ToolTipText = resources.GetString("ToolStripButton1.ToolTipText")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 37)
        '
        'btn_b
        '
        Me.btn_b.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_b.Font = New System.Drawing.Font("Bach", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_b.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_b.Name = "btn_b"
        Me.btn_b.Size = New System.Drawing.Size(26, 34)
        Me.btn_b.Text = "@"
        Me.btn_b.ToolTipText = "Vorzeichen b"
        '
        'btn_kreuz
        '
        Me.btn_kreuz.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_kreuz.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_kreuz.Font = New System.Drawing.Font("Bach", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_kreuz.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_kreuz.Name = "btn_kreuz"
        Me.btn_kreuz.Size = New System.Drawing.Size(26, 34)
        Me.btn_kreuz.Text = "#"
        Me.btn_kreuz.ToolTipText = "Vorzeichen Kreuz"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 37)
        '
        'lbl_note
        '
        Me.lbl_note.AutoSize = False
        Me.lbl_note.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_note.Name = "lbl_note"
        Me.lbl_note.Size = New System.Drawing.Size(50, 34)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.CheckOnClick = True
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(23, 34)
        Me.ToolStripButton10.Text = "X"
        Me.ToolStripButton10.ToolTipText = "Ausgewählte Note löschen"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.CheckOnClick = True
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(72, 34)
        Me.ToolStripButton11.Text = "Alles löschen"
        Me.ToolStripButton11.ToolTipText = "Alle Noten löschen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(47, 34)
        Me.ToolStripButton2.Text = "Starten"
        Me.ToolStripButton2.ToolTipText = "Klicken Sie hier, um mit dem Melodiediktat zu beginnen."
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Size = New System.Drawing.Size(66, 34)
        Me.ToolStripButton13.Text = "Überprüfen"
        Me.ToolStripButton13.ToolTipText = "Wenn Sie mit der Eingabe der Noten fertig sind, können Sie hier Ihre Eingabe übe" &
    "rprüfen lassen."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Size = New System.Drawing.Size(32, 34)
        Me.ToolStripButton14.Text = "Hilfe"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 37)
        '
        'btn_drucken
        '
        Me.btn_drucken.Image = CType(resources.GetObject("btn_drucken.Image"), System.Drawing.Image)
        Me.btn_drucken.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_drucken.Name = "btn_drucken"
        Me.btn_drucken.Size = New System.Drawing.Size(66, 34)
        Me.btn_drucken.Text = "Drucken"
        '
        'PrintDocument1
        '
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'NotenControl2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.ToolStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.DoubleBuffered = True
        Me.Name = "NotenControl2"
        Me.Size = New System.Drawing.Size(794, 347)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_ganze As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_halbe As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_viertel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_achtel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_sechzehntel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_triole As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_note As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_punktierung As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_b As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_kreuz As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_drucken As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog

End Class
