<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctl_tonsatz
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctl_tonsatz))
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.lbl_note = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.btn_stimme_1 = New System.Windows.Forms.ToolStripButton
        Me.btn_stimme_2 = New System.Windows.Forms.ToolStripButton
        Me.btn_stimme_3 = New System.Windows.Forms.ToolStripButton
        Me.btn_stimme_4 = New System.Windows.Forms.ToolStripButton
        Me.btn_stimme_5 = New System.Windows.Forms.ToolStripButton
        Me.btn_hand = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_b = New System.Windows.Forms.ToolStripButton
        Me.btn_kreuz = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.str_editmodus = New System.Windows.Forms.ToolStrip
        Me.btn_speichern = New System.Windows.Forms.ToolStripButton
        Me.btn_neu = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_viertel = New System.Windows.Forms.ToolStripButton
        Me.btn_halbe = New System.Windows.Forms.ToolStripButton
        Me.btn_ganze = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.txt_anzahl_noten = New System.Windows.Forms.ToolStripTextBox
        Me.btn_anzahl_noten_ok = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel
        Me.txt_taktstriche = New System.Windows.Forms.ToolStripTextBox
        Me.txt_taktstriche_ok = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.cbo_schwierigkeit = New System.Windows.Forms.ToolStripComboBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.str_editmodus.SuspendLayout()
        Me.SuspendLayout()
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
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(55, 34)
        Me.ToolStripButton10.Text = "Löschen"
        Me.ToolStripButton10.ToolTipText = "Ausgewählte Note löschen"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(80, 34)
        Me.ToolStripButton11.Text = "Alles löschen"
        Me.ToolStripButton11.ToolTipText = "Alle Noten löschen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(55, 34)
        Me.ToolStripButton2.Text = "Drucken"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.btn_stimme_1, Me.btn_stimme_2, Me.btn_stimme_3, Me.btn_stimme_4, Me.btn_stimme_5, Me.btn_hand, Me.ToolStripSeparator2, Me.btn_b, Me.btn_kreuz, Me.ToolStripSeparator3, Me.lbl_note, Me.ToolStripSeparator6, Me.ToolStripButton10, Me.ToolStripButton11, Me.ToolStripSeparator4, Me.ToolStripDropDownButton1, Me.ToolStripSeparator5, Me.ToolStripButton1, Me.ToolStripSeparator1, Me.ToolStripButton2, Me.ToolStripSeparator7, Me.ToolStripButton14})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(794, 37)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(51, 34)
        Me.ToolStripLabel1.Text = "Stimme:"
        '
        'btn_stimme_1
        '
        Me.btn_stimme_1.AutoSize = False
        Me.btn_stimme_1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_stimme_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_stimme_1.Image = CType(resources.GetObject("btn_stimme_1.Image"), System.Drawing.Image)
        Me.btn_stimme_1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_stimme_1.Name = "btn_stimme_1"
        Me.btn_stimme_1.Size = New System.Drawing.Size(34, 34)
        Me.btn_stimme_1.Text = "1"
        '
        'btn_stimme_2
        '
        Me.btn_stimme_2.AutoSize = False
        Me.btn_stimme_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_stimme_2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_stimme_2.Image = CType(resources.GetObject("btn_stimme_2.Image"), System.Drawing.Image)
        Me.btn_stimme_2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_stimme_2.Name = "btn_stimme_2"
        Me.btn_stimme_2.Size = New System.Drawing.Size(34, 34)
        Me.btn_stimme_2.Text = "2"
        '
        'btn_stimme_3
        '
        Me.btn_stimme_3.AutoSize = False
        Me.btn_stimme_3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_stimme_3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_stimme_3.Image = CType(resources.GetObject("btn_stimme_3.Image"), System.Drawing.Image)
        Me.btn_stimme_3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_stimme_3.Name = "btn_stimme_3"
        Me.btn_stimme_3.Size = New System.Drawing.Size(34, 34)
        Me.btn_stimme_3.Text = "3"
        '
        'btn_stimme_4
        '
        Me.btn_stimme_4.AutoSize = False
        Me.btn_stimme_4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_stimme_4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_stimme_4.Image = CType(resources.GetObject("btn_stimme_4.Image"), System.Drawing.Image)
        Me.btn_stimme_4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_stimme_4.Name = "btn_stimme_4"
        Me.btn_stimme_4.Size = New System.Drawing.Size(34, 34)
        Me.btn_stimme_4.Text = "4"
        '
        'btn_stimme_5
        '
        Me.btn_stimme_5.AutoSize = False
        Me.btn_stimme_5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_stimme_5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_stimme_5.Image = CType(resources.GetObject("btn_stimme_5.Image"), System.Drawing.Image)
        Me.btn_stimme_5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_stimme_5.Name = "btn_stimme_5"
        Me.btn_stimme_5.Size = New System.Drawing.Size(34, 34)
        Me.btn_stimme_5.Text = "5"
        Me.btn_stimme_5.Visible = False
        '
        'btn_hand
        '
        Me.btn_hand.AutoSize = False
        Me.btn_hand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_hand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_hand.Image = CType(resources.GetObject("btn_hand.Image"), System.Drawing.Image)
        Me.btn_hand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_hand.Name = "btn_hand"
        Me.btn_hand.Size = New System.Drawing.Size(34, 34)
        Me.btn_hand.Text = "Hand"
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
        Me.btn_b.Image = CType(resources.GetObject("btn_b.Image"), System.Drawing.Image)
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
        Me.btn_kreuz.Image = CType(resources.GetObject("btn_kreuz.Image"), System.Drawing.Image)
        Me.btn_kreuz.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_kreuz.Name = "btn_kreuz"
        Me.btn_kreuz.Size = New System.Drawing.Size(26, 34)
        Me.btn_kreuz.Text = "#"
        Me.btn_kreuz.ToolTipText = "Vorzeichen Kreuz"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(66, 34)
        Me.ToolStripDropDownButton1.Text = "Fertig"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(134, 22)
        Me.ToolStripMenuItem1.Text = "Überprüfen"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(134, 22)
        Me.ToolStripMenuItem2.Text = "Auflösung"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(79, 34)
        Me.ToolStripButton1.Text = "Abspielen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Size = New System.Drawing.Size(36, 34)
        Me.ToolStripButton14.Text = "Hilfe"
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
        Me.PrintPreviewDialog1.Document = Me.PrintDocument2
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'str_editmodus
        '
        Me.str_editmodus.AutoSize = False
        Me.str_editmodus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.str_editmodus.Enabled = False
        Me.str_editmodus.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.str_editmodus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_speichern, Me.btn_neu, Me.ToolStripSeparator8, Me.btn_viertel, Me.btn_halbe, Me.btn_ganze, Me.ToolStripSeparator9, Me.ToolStripLabel2, Me.txt_anzahl_noten, Me.btn_anzahl_noten_ok, Me.ToolStripSeparator10, Me.ToolStripLabel3, Me.txt_taktstriche, Me.txt_taktstriche_ok, Me.ToolStripSeparator11, Me.cbo_schwierigkeit})
        Me.str_editmodus.Location = New System.Drawing.Point(0, 448)
        Me.str_editmodus.Name = "str_editmodus"
        Me.str_editmodus.Size = New System.Drawing.Size(794, 37)
        Me.str_editmodus.TabIndex = 1
        Me.str_editmodus.Text = "ToolStrip2"
        Me.str_editmodus.Visible = False
        '
        'btn_speichern
        '
        Me.btn_speichern.Image = CType(resources.GetObject("btn_speichern.Image"), System.Drawing.Image)
        Me.btn_speichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_speichern.Name = "btn_speichern"
        Me.btn_speichern.Size = New System.Drawing.Size(79, 34)
        Me.btn_speichern.Text = "Speichern"
        '
        'btn_neu
        '
        Me.btn_neu.Image = CType(resources.GetObject("btn_neu.Image"), System.Drawing.Image)
        Me.btn_neu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_neu.Name = "btn_neu"
        Me.btn_neu.Size = New System.Drawing.Size(49, 34)
        Me.btn_neu.Text = "Neu"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 37)
        '
        'btn_viertel
        '
        Me.btn_viertel.CheckOnClick = True
        Me.btn_viertel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_viertel.Font = New System.Drawing.Font("Bach", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_viertel.Image = CType(resources.GetObject("btn_viertel.Image"), System.Drawing.Image)
        Me.btn_viertel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_viertel.Name = "btn_viertel"
        Me.btn_viertel.Size = New System.Drawing.Size(25, 34)
        Me.btn_viertel.Text = "±"
        Me.btn_viertel.ToolTipText = "Viertel"
        '
        'btn_halbe
        '
        Me.btn_halbe.CheckOnClick = True
        Me.btn_halbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_halbe.Font = New System.Drawing.Font("Bach", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_halbe.Image = CType(resources.GetObject("btn_halbe.Image"), System.Drawing.Image)
        Me.btn_halbe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_halbe.Name = "btn_halbe"
        Me.btn_halbe.Size = New System.Drawing.Size(25, 34)
        Me.btn_halbe.Text = "°"
        Me.btn_halbe.ToolTipText = "Halbe"
        '
        'btn_ganze
        '
        Me.btn_ganze.CheckOnClick = True
        Me.btn_ganze.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_ganze.Font = New System.Drawing.Font("Bach", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btn_ganze.Image = CType(resources.GetObject("btn_ganze.Image"), System.Drawing.Image)
        Me.btn_ganze.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ganze.Name = "btn_ganze"
        Me.btn_ganze.Size = New System.Drawing.Size(28, 34)
        Me.btn_ganze.Text = "¬"
        Me.btn_ganze.ToolTipText = "Ganze"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(82, 34)
        Me.ToolStripLabel2.Text = "Anzahl Noten:"
        '
        'txt_anzahl_noten
        '
        Me.txt_anzahl_noten.AutoSize = False
        Me.txt_anzahl_noten.MaxLength = 2
        Me.txt_anzahl_noten.Name = "txt_anzahl_noten"
        Me.txt_anzahl_noten.Size = New System.Drawing.Size(25, 25)
        '
        'btn_anzahl_noten_ok
        '
        Me.btn_anzahl_noten_ok.Image = CType(resources.GetObject("btn_anzahl_noten_ok.Image"), System.Drawing.Image)
        Me.btn_anzahl_noten_ok.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_anzahl_noten_ok.Name = "btn_anzahl_noten_ok"
        Me.btn_anzahl_noten_ok.Size = New System.Drawing.Size(42, 34)
        Me.btn_anzahl_noten_ok.Text = "Ok"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(68, 34)
        Me.ToolStripLabel3.Text = "Taktstriche:"
        '
        'txt_taktstriche
        '
        Me.txt_taktstriche.Name = "txt_taktstriche"
        Me.txt_taktstriche.Size = New System.Drawing.Size(100, 37)
        '
        'txt_taktstriche_ok
        '
        Me.txt_taktstriche_ok.Image = CType(resources.GetObject("txt_taktstriche_ok.Image"), System.Drawing.Image)
        Me.txt_taktstriche_ok.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.txt_taktstriche_ok.Name = "txt_taktstriche_ok"
        Me.txt_taktstriche_ok.Size = New System.Drawing.Size(42, 34)
        Me.txt_taktstriche_ok.Text = "Ok"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 37)
        Me.ToolStripSeparator11.Visible = False
        '
        'cbo_schwierigkeit
        '
        Me.cbo_schwierigkeit.AutoCompleteCustomSource.AddRange(New String() {"Schwierigkeit 1", "Schwierigkeit 2", "Schwierigkeit 3"})
        Me.cbo_schwierigkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_schwierigkeit.Items.AddRange(New Object() {"Haupt- und Nebendreiklänge", "Alle Funktionen", "Alle Funktionen und Zwischendominanten"})
        Me.cbo_schwierigkeit.Name = "cbo_schwierigkeit"
        Me.cbo_schwierigkeit.Size = New System.Drawing.Size(121, 37)
        Me.cbo_schwierigkeit.Visible = False
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "mslts"
        Me.SaveFileDialog1.Filter = "SyleLin Tonsatz|*.mslts"
        Me.SaveFileDialog1.Title = "Tonsatz Speichern"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'ctl_tonsatz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.str_editmodus)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.DoubleBuffered = True
        Me.Name = "ctl_tonsatz"
        Me.Size = New System.Drawing.Size(794, 485)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.str_editmodus.ResumeLayout(False)
        Me.str_editmodus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_b As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_kreuz As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbl_note As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_stimme_4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_stimme_3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_stimme_2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_stimme_1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_hand As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents btn_stimme_5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents str_editmodus As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_speichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_neu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_viertel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_halbe As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_ganze As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txt_anzahl_noten As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btn_anzahl_noten_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txt_taktstriche As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents txt_taktstriche_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cbo_schwierigkeit As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
