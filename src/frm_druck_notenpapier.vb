''' <summary>
''' A dialog that prints blank staff paper: rows of five-line staves drawn across the page.
''' Werte_Übernehmen copies the text boxes and the colour label into the Notenpapier structure, and
''' Druck_PrintPage draws only from that copy. Load and the print and preview-refresh buttons each
''' call Werte_Übernehmen first, so the page reflects whatever was last applied. The remaining
''' buttons fill in default values or change the embedded preview's zoom.
''' </summary>
Public Class frm_druck_notenpapier
    ''' <summary>
    ''' Holds the applied settings between calls. It is filled by Werte_Übernehmen and read by
    ''' Druck_PrintPage, and it keeps the line brush alive across repeated prints.
    ''' </summary>
    Dim Notenpapier As Notenliniendruck_Eigenschaft

    ''' <summary>
    ''' Settings read from the text boxes. PrintPage uses only these, never the controls.
    ''' </summary>
    Structure Notenliniendruck_Eigenschaft
        Dim Abstand_Oben As Integer
        Dim Anzahl_Systeme As Integer
        Dim Abstand_Linien As Integer
        Dim Dicke_Linien As Integer
        Dim Farbe_Linien As SolidBrush
        Dim Systemabstand As Integer
    End Structure

    ''' <summary>
    ''' Renders one page each time Druck prints or the preview refreshes. HasMorePages is never set,
    ''' so every job is a single page.
    ''' </summary>
    Private Sub Druck_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Druck.PrintPage
        Dim X As Integer
        Dim Y As Integer
        Dim Schrift As New Font("Arial", 18, FontStyle.Bold)
        Dim g As Graphics = e.Graphics
        Dim Textfont As New Font("Arial", 6)
        Dim Schwarz As Brush = Brushes.Black
        Dim Tag As StringFormat


        Tag = New StringFormat
        Tag.FormatFlags = StringFormatFlags.DirectionVertical
        ' DirectionVertical turns both side texts so they run up the page edge near the left of
        ' the printable area, starting 300 units above the margin height.
        g.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(181), Textfont, Schwarz, e.PageSettings.PrintableArea.Left + 10, e.MarginBounds.Height - 300, Tag)  'rechts
        g.DrawString(md_main.Get_Print_SideText(1), Textfont, Schwarz, e.PageSettings.PrintableArea.Left, e.MarginBounds.Height - 300, Tag)              'links


        Dim Interval As Integer = Notenpapier.Systemabstand
        Dim Oben As Integer = Notenpapier.Abstand_Oben
        Dim AnzahlSysteme As Integer = Notenpapier.Anzahl_Systeme
        Dim AbstandLinien As Integer = Notenpapier.Abstand_Linien

        ' The brush stays owned by Notenpapier, so only this pen is disposed at the end, not the
        ' brush.
        Dim LinienStift As New Pen(Notenpapier.Farbe_Linien)
        LinienStift.Width = Notenpapier.Dicke_Linien

        Y = 0
        ' The outer loop places each staff Interval below the previous one, and the inner loop
        ' draws its five lines AbstandLinien apart.
        For Y = 1 To AnzahlSysteme
            X = 0
            For X = 1 To 5
                g.DrawLine(LinienStift, e.MarginBounds.Left, Oben + (Y - 1) * Interval + (X - 1) * AbstandLinien, e.MarginBounds.Left + e.MarginBounds.Width, Oben + (Y - 1) * Interval + (X - 1) * AbstandLinien)
            Next
        Next

        ' These objects are created for every page and released here. Brushes.Black is a shared
        ' system brush and is not disposed.
        LinienStift.Dispose()
        Tag.Dispose()
        Textfont.Dispose()
        Schrift.Dispose()
    End Sub

    Public Sub Werte_Übernehmen()
        ' Val gives 0 for non-numeric text, so an empty or invalid box becomes 0. A staff count of
        ' 0 or less draws no lines.
        Notenpapier.Abstand_Linien = Val(txt_zwischenraumgröße.Text)
        Notenpapier.Abstand_Oben = Val(txt_rand_oben.Text)
        Notenpapier.Anzahl_Systeme = Val(txt_anzahl_systeme.Text)
        Notenpapier.Dicke_Linien = Val(txt_liniendicke.Text)
        Notenpapier.Systemabstand = Val(txt_systemabstand.Text)
        ' The previous brush is disposed before it is replaced, so repeated applies do not pile up
        ' undisposed GDI+ brushes.
        If Notenpapier.Farbe_Linien IsNot Nothing Then Notenpapier.Farbe_Linien.Dispose()
        ' The colour is taken from Label7's background, which Label7_Click and Button1 set.
        Notenpapier.Farbe_Linien = New SolidBrush(Label7.BackColor)
    End Sub

    Private Sub frm_druck_notenpapier_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub


    Private Sub frm_druck_notenpapier_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centres the dialog over frm_main.
        Me.Location = New Point(frm_main.Location.X + (frm_main.Width - Me.Width) \ 2, frm_main.Location.Y + (frm_main.Height - Me.Height) \ 2)

        Me.Text = Übersetzen(171)
        GroupBox1.Text = Übersetzen(41)
        Label1.Text = Übersetzen(172)
        Label6.Text = Übersetzen(173)
        Label4.Text = Übersetzen(174)
        Label3.Text = Übersetzen(175)
        Label2.Text = Übersetzen(176)
        Label5.Text = Übersetzen(177)
        Button1.Text = Übersetzen(178)
        GroupBox2.Text = Übersetzen(179)
        Button3.Text = Übersetzen(180)
        Button4.Text = Übersetzen(158)

        ' Farbe_Linien stays Nothing until this runs, and the pen in Druck_PrintPage is built from
        ' it, so it must come before any preview or print.
        Werte_Übernehmen()

        ' PrintDocument margins are in hundredths of an inch, so 50 is half an inch. MarginBounds
        ' sets where each staff line starts and ends.
        Druck.DefaultPageSettings.Margins.Top = 50
        Druck.DefaultPageSettings.Margins.Right = 50
        Druck.DefaultPageSettings.Margins.Bottom = 50
        Druck.DefaultPageSettings.Margins.Left = 50

        Druck.DocumentName = "SyleLin - Notenpapier"

    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        ' The colour is only copied into the label here. It reaches the brush at the next
        ' Werte_Übernehmen.
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Label7.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Werte_Übernehmen()
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' The values are applied before the printer dialog opens, so the job uses the current box
    ''' contents even if the preview was never refreshed.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Werte_Übernehmen()
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Mono's preview leaves its own print controller on Druck.
            Druck.PrintController = New Printing.StandardPrintController
            Druck.Print()
        End If
    End Sub

    ''' <summary>
    ''' These defaults only fill the controls. Nothing is drawn differently until Button5 or
    ''' printing calls Werte_Übernehmen.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txt_rand_oben.Text = "100"
        txt_anzahl_systeme.Text = "10"
        Label7.BackColor = Color.Black
        txt_zwischenraumgröße.Text = "10"
        txt_systemabstand.Text = "100"
        txt_liniendicke.Text = "1"
    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Edits in the text boxes and the colour take effect only here or when printing.
        Werte_Übernehmen()
        ' Invalidating the preview makes the control render its document again, which runs
        ' Druck_PrintPage with the new settings.
        PrintPreviewControl1.InvalidatePreview()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Keeps Zoom below 2.
        If Not PrintPreviewControl1.Zoom + 0.1 >= 2 Then
            PrintPreviewControl1.Zoom += 0.1
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Keeps Zoom above zero.
        If Not PrintPreviewControl1.Zoom - 0.1 <= 0 Then
            PrintPreviewControl1.Zoom -= 0.1
        End If
    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' A zoom of 1 shows the page at full size and replaces any automatic fit.
        PrintPreviewControl1.Zoom = 1
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' AutoZoom lets the control scale the page to fit its own size. It stays in effect until
        ' Zoom is set again by the other buttons.
        PrintPreviewControl1.AutoZoom = True
    End Sub
End Class
