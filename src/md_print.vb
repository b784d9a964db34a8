Imports System.Drawing.Printing

Module md_print
    Structure Notenliniendruck_Eigenschaft
        Dim Abstand_Oben As Integer
        Dim Anzahl_Systeme As Integer
        Dim Abstand_Linien As Integer
        Dim Dicke_Linien As Integer
        Dim Farbe_Linien As Brush
        Dim Systemabstand As Integer ' 2. System nur in 1 Zeile
    End Structure
    Public Notenpapier As Notenliniendruck_Eigenschaft

    Private WithEvents Druck As New PrintDocument

    Sub Drucken()
        ' The document is assigned before the dialog opens, because the preview renders it by
        ' raising PrintPage.
        frm_main.PrintPreviewDialog1.Document = Druck
        ' PrintDocument margins are in hundredths of an inch, so 50 means half an inch on each
        ' side.
        Druck.DefaultPageSettings.Margins.Top = 50
        Druck.DefaultPageSettings.Margins.Right = 50
        Druck.DefaultPageSettings.Margins.Bottom = 50
        Druck.DefaultPageSettings.Margins.Left = 50
        frm_main.PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub Druck_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Druck.PrintPage
        ' The exercise on screen: its header (title and settings) and below it the answer panel
        ' with the marks, each scaled to the margin width.
        Dim Panels() As Panel
        Select Case frm_main.Aktuelle_AufgabenNr
            Case 0 : Panels = {frm_main.pnl_int_header, frm_main.pnl_int_eingabe}
            Case 1 : Panels = {frm_main.pnl_fkt_header, frm_main.pnl_fkt_eingabe}
            Case 3 : Panels = {frm_main.pnl_akk_header, frm_main.pnl_akk_eingabe}
            Case Else : Exit Sub
        End Select

        Dim Y As Single = e.MarginBounds.Top
        For Each Bereich As Panel In Panels
            Dim Bild As New Bitmap(Bereich.Width, Bereich.Height)
            Bereich.DrawToBitmap(Bild, Bereich.ClientRectangle)
            ' Mono draws no child controls into the bitmap: each is drawn at its place, lowest first.
            For Each Teil As Control In Bereich.Controls.Cast(Of Control)().Reverse()
                If Teil.Visible Then Teil.DrawToBitmap(Bild, Teil.Bounds)
            Next
            Dim Höhe As Single = Bild.Height * e.MarginBounds.Width / Bild.Width
            e.Graphics.DrawImage(Bild, e.MarginBounds.Left, Y, e.MarginBounds.Width, Höhe)
            Y += Höhe
            Bild.Dispose()
        Next
    End Sub

End Module
