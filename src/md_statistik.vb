''' <summary>
''' Shows stored exercise results as a line chart, one series per exercise index, on a panel created
''' at runtime. statistik_aktivieren builds the panel and loads every series from
''' Get_Ergebnisse_History. The Paint handler draws into a shared back buffer and records each
''' point's hit rectangle, which the MouseMove handler uses to select the series under the cursor.
''' The settings form is filled from and read back into each series' Visible flag, and printing
''' reuses the last painted buffer. statistik_deaktivieren removes and disposes the panel, so the
''' handlers only run between those two calls.
''' </summary>
Module md_statistik
    Public Structure Statistik_Info
        'Eigenschaften einer Statistik-Variablen
        Dim Visible As Boolean 'Angabe, ob die Statistik (der Linienzug) sichtbar ist
        Dim StatistikElemente() As Ergebnis_Info 'Statistikdatenelemente Struktur in md_xml.vb
        Dim Farbe1 As System.Drawing.Color 'Farbwert für die Linienfarbe
        Dim Farbe2 As System.Drawing.Brush 'Farbwert für die Hintergrundfarbe
    End Structure
    ''' <summary>
    ''' Indexed by exercise number from 0 to Anzahl_Übungen. The same index is used for the settings
    ''' list items and for the legend names.
    ''' </summary>
    Private Statistiken() As Statistik_Info 'Array, das dem Grafikdisplay als Datenquelle dient.
    ''' <summary>
    ''' Read once when the module is initialised. It is the last valid index rather than a count,
    ''' because every loop runs from 0 To it inclusive.
    ''' </summary>
    Private Anzahl_Übungen As Integer = main_Anzahl_Übungen
    ''' <summary>
    ''' Index of the series whose points get dotted vertical lines; -1 means no series has been
    ''' hovered yet.
    ''' </summary>
    Private Statistik_Auswahl As Integer = -1
    Private Vertikale_Linien_Anzeigen As Boolean = True

    ''' <summary>
    ''' Declared WithEvents so the Paint and MouseMove handlers move to each new panel assigned in
    ''' statistik_aktivieren, and are detached when the field is set to Nothing.
    ''' </summary>
    Private WithEvents pnl_statistik As New Panel 'Behandlung der Desktopfläche des Fensters als Grafikcontrol
    'zur Laufzeit des Programms.

    Private _backBuffer As Bitmap
    Private Druckvorschau As New PrintPreviewDialog
    ''' <summary>
    ''' Its PrintPage event is handled by Drucken_PrintPage.
    ''' </summary>
    Private WithEvents Drucken As New System.Drawing.Printing.PrintDocument
    Private DruckDialog As New PrintDialog
    '*** Funktionen und Unterprogramme
    Public Sub Statistik_Daten_In_Liste_Laden()
        frm_statistik_einstellungen.lst_elemente.Items.Clear()
        Dim i As Integer 'Schleifenindex
        For i = 0 To main_Anzahl_Übungen
            frm_statistik_einstellungen.lst_elemente.Items.Add(Get_Aufgabenname(i), Statistiken(i).Visible)
        Next
    End Sub

    ''' <summary>
    ''' Applies the settings form. All series are hidden first and only the checked items are made
    ''' visible again, so unchecked items end up hidden without a separate pass. A checked CheckBox1
    ''' turns the vertical lines off.
    ''' </summary>
    Public Sub Statistik_Get_Settings()
        Dim i As Integer
        Dim j As Integer
        For i = 0 To Anzahl_Übungen
            Statistiken(i).Visible = False
        Next
        j = 0

        With frm_statistik_einstellungen.lst_elemente
            If .CheckedIndices.Count > 0 Then
                For j = 0 To .CheckedIndices.Count - 1
                    Statistiken(.CheckedIndices.Item(j)).Visible = True
                Next
            End If
        End With

        If frm_statistik_einstellungen.CheckBox1.Checked = True Then
            Vertikale_Linien_Anzeigen = False
        Else
            Vertikale_Linien_Anzeigen = True
        End If
        ' Refresh repaints at once, which also recomputes the hit rectangles for the new
        ' visibility.
        pnl_statistik.Refresh()
    End Sub

    Public Sub Statistik_Drucken()
        ' PrintDocument margins are in hundredths of an inch, so 50 gives half an inch on every
        ' side.
        Drucken.DefaultPageSettings.Margins.Top = 50
        Drucken.DefaultPageSettings.Margins.Right = 50
        Drucken.DefaultPageSettings.Margins.Bottom = 50
        Drucken.DefaultPageSettings.Margins.Left = 50
        Drucken.DocumentName = "SyleLin - " & Übersetzen(465)
        Druckvorschau.Document = Drucken
        DruckDialog.Document = Drucken
        'Anzeige eines Druckdialoges

        If DruckDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Print raises PrintPage, and Drucken_PrintPage draws a single page.
            Drucken.Print()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Setting the WithEvents field to Nothing after disposal detaches its handlers. _backBuffer is
    ''' kept, so it still holds the last chart drawn. The tab control is hidden and moved out to x =
    ''' 1200.
    ''' </summary>
    Public Sub statistik_deaktivieren()
        frm_main.TabPage1.Controls.Remove(pnl_statistik)
        If pnl_statistik IsNot Nothing Then pnl_statistik.Dispose()
        pnl_statistik = Nothing
        frm_main.tab_statistiken.Visible = False
        frm_main.tab_statistiken.Location = New Point(1200, 6)
    End Sub

    ''' <summary>
    ''' The panel has a fixed size. _backBuffer is allocated only at its first paint, so it keeps
    ''' the client size of the first panel painted.
    ''' </summary>
    Public Sub statistik_aktivieren()
        frm_main.tab_statistiken.Visible = True

        pnl_statistik = New System.Windows.Forms.Panel 'Behandlung der Desktopfläche des Fensters als Grafikcontrol

        'Eigenschaftseinstellung des Panels
        pnl_statistik.Size = New System.Drawing.Size(750, 428)
        pnl_statistik.Location = New Point(6, frm_main.strp_statistik.Height + 10)
        pnl_statistik.BackColor = Color.White
        pnl_statistik.BorderStyle = BorderStyle.FixedSingle

        'Das Display wird zur Laufzeit der Desktop-Fläche hinzugefügt.
        frm_main.TabPage1.Controls.Add(pnl_statistik)
        frm_main.tab_statistiken.Visible = True
        frm_main.tab_statistiken.Location = New Point(12, 38)

        Dim i As Integer
        ' ReDim gives Anzahl_Übungen + 1 series, and each starts visible with its result history.
        ReDim Statistiken(Anzahl_Übungen)
        For i = 0 To Anzahl_Übungen
            Statistiken(i) = Nothing
            Statistiken(i).StatistikElemente = Get_Ergebnisse_History(i)
            Statistiken(i).Visible = True
        Next
        'Bereitstellung der Farben für die Grafik
        Statistiken(0).Farbe1 = Color.DarkBlue
        Statistiken(0).Farbe2 = Brushes.DarkBlue
        Statistiken(1).Farbe1 = Color.DarkRed
        Statistiken(1).Farbe2 = Brushes.DarkRed
        Statistiken(2).Farbe1 = Color.DarkGreen
        Statistiken(2).Farbe2 = Brushes.DarkGreen
        Statistiken(3).Farbe1 = Color.Brown
        Statistiken(3).Farbe2 = Brushes.Brown
        Statistiken(4).Farbe1 = Color.Violet
        Statistiken(4).Farbe2 = Brushes.Violet
        Statistiken(5).Farbe1 = Color.DeepPink
        Statistiken(5).Farbe2 = Brushes.DeepPink
        Statistiken(6).Farbe1 = Color.Black
        Statistiken(6).Farbe2 = Brushes.Black
        Statistiken(7).Farbe1 = Color.Yellow
        Statistiken(7).Farbe2 = Brushes.Yellow
        Statistiken(8).Farbe1 = Color.Orange
        Statistiken(8).Farbe2 = Brushes.Orange
        Statistiken(9).Farbe1 = Color.LightBlue
        Statistiken(9).Farbe2 = Brushes.LightBlue
        Statistiken(10).Farbe1 = Color.LightGreen
        Statistiken(10).Farbe2 = Brushes.LightGreen
        Statistiken(11).Farbe1 = Color.Beige
        Statistiken(11).Farbe2 = Brushes.Beige
        Statistiken(12).Farbe1 = Color.Gray
        Statistiken(12).Farbe2 = Brushes.Gray

        'Grafikrefresh mit erstmaliger Anzeige des Displays
        pnl_statistik.Refresh()
    End Sub

    ''' <summary>
    ''' Tests the cursor against the point rectangles stored by the Paint handler, series by series
    ''' from index 0, and stops at the first match. Element 0 of a series is not tested. Over a
    ''' point of a visible series the cursor becomes a hand.
    ''' </summary>
    Private Sub pnl_statistik_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_statistik.MouseMove
        Dim i As Integer 'Laufvariable
        Dim j As Integer 'Laufvariable

        For i = 0 To Anzahl_Übungen
            For j = 1 To Statistiken(i).StatistikElemente.Length - 1
                'Laufe über alle Statistiken und betrachte die darin vorkommenden Elemente an und ob die aktuelle
                'Statistik sichtbar ist.
                If e.X >= Statistiken(i).StatistikElemente(j).Bereich.X And e.X <= Statistiken(i).StatistikElemente(j).Bereich.Width + Statistiken(i).StatistikElemente(j).Bereich.X _
                    And _
                    e.Y >= Statistiken(i).StatistikElemente(j).Bereich.Y And e.Y <= Statistiken(i).StatistikElemente(j).Bereich.Y + Statistiken(i).StatistikElemente(j).Bereich.Height And _
                    Statistiken(i).Visible = True Then
                    ' Repainting only when the selection changes avoids a redraw on every mouse
                    ' move over the same series.
                    If Statistik_Auswahl <> i And Vertikale_Linien_Anzeigen = True Then
                        Statistik_Auswahl = i
                        pnl_statistik.Refresh()
                    End If
                    pnl_statistik.Cursor = Cursors.Hand
                    Exit Sub
                End If
            Next
        Next
        ' When no point is hit, only the cursor is reset and Statistik_Auswahl keeps the last
        ' hovered series.
        pnl_statistik.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Draws all visible statistics into _backBuffer, which Drucken_PrintPage prints too. A series
    ''' with only one element counts as empty, as in frm_einzelstatistik. Every drawn element gets its
    ''' Bereich for pnl_statistik_MouseMove.
    ''' </summary>
    Private Sub pnl_statistik_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnl_statistik.Paint
        Dim i As Integer 'Laufvariable
        Dim j As Integer 'Laufvariable
        Dim k As Integer = 0 'Zähler für die Legende
        ' Starts at 2 so that the x divisor Max_Anzahl - 1 is at least 1, even when no series is
        ' visible.
        Dim Max_Anzahl As Integer = 2 'Größte Anzahl an Ergebnissen aller sichtbaren Statistiken
        Dim Links As Integer = 40
        Dim Oben As Integer = 50
        ' Plot area margins: 40 px on the left for the percentage labels, 50 px on top for the
        ' title and date, 15 px on the right, and 70 px below for the legend.
        Dim Breite As Integer = pnl_statistik.ClientSize.Width - Links - 15
        Dim Höhe As Integer = pnl_statistik.ClientSize.Height - Oben - 70
        Dim Schrift As New Font("Arial", 7)

        ' Allocated only at the first paint, using the client size at that time. Later panels
        ' reuse the buffer without resizing it.
        If _backBuffer Is Nothing Then _backBuffer = New Bitmap(pnl_statistik.ClientSize.Width, pnl_statistik.ClientSize.Height)
        Dim g As Graphics = Graphics.FromImage(_backBuffer)
        g.Clear(pnl_statistik.BackColor)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        'Überschrift und Datum
        g.DrawString(Übersetzen(466) & " " & frm_main.Benutzername, New Font("Arial", 12, FontStyle.Bold), Brushes.Black, 10, 5)
        g.DrawString(Übersetzen(467) & Get_Date_DDMMYYYY(), New Font("Arial", 8), Brushes.Black, 10, 25)

        'Achsen mit Hilfslinien alle 25%
        For j = 0 To 4
            ' Integer division places the five grid lines at 0, 25, 50, 75 and 100 percent. With
            ' Höhe 300 and Oben 50 they lie at y = 350, 275, 200, 125 and 50.
            g.DrawLine(Pens.LightGray, Links, Oben + Höhe - Höhe * j \ 4, Links + Breite, Oben + Höhe - Höhe * j \ 4)
            g.DrawString((j * 25).ToString & "%", Schrift, Brushes.Gray, 5, Oben + Höhe - Höhe * j \ 4 - 6)
        Next
        g.DrawLine(Pens.Gray, Links, Oben, Links, Oben + Höhe)

        For i = 0 To Anzahl_Übungen
            ' Every visible series counts here, including single-element ones that are not drawn
            ' below, so those still widen the shared x scale.
            If Statistiken(i).Visible = True Then Max_Anzahl = Math.Max(Max_Anzahl, Statistiken(i).StatistikElemente.Length)
        Next

        For i = 0 To Anzahl_Übungen
            If Statistiken(i).Visible = True And Statistiken(i).StatistikElemente.Length > 1 Then
                Dim Punkte(Statistiken(i).StatistikElemente.Length - 1) As Point
                For j = 0 To Statistiken(i).StatistikElemente.Length - 1
                    ' All series share one x scale. With Max_Anzahl 5 and Breite 680, points sit
                    ' at x = 40, 210, 380, 550 and 720, so a shorter series ends before the right
                    ' edge. The y value maps Prozentsatz 0 to 100 onto the plot height; 75 with
                    ' Höhe 300 and Oben 50 gives y = 125.
                    Punkte(j) = New Point(Links + Breite * j \ (Max_Anzahl - 1), Oben + Höhe - CInt(Höhe * Statistiken(i).StatistikElemente(j).Prozentsatz / 100))
                    ' The 6 by 6 square around each point is both the drawn marker and the hit
                    ' area for pnl_statistik_MouseMove.
                    Statistiken(i).StatistikElemente(j).Bereich = New Rectangle(Punkte(j).X - 3, Punkte(j).Y - 3, 6, 6)
                    'Vertikale Linien zur gewählten Statistik
                    If Vertikale_Linien_Anzeigen = True And Statistik_Auswahl = i Then
                        g.DrawLine(New Pen(Statistiken(i).Farbe1) With {.DashStyle = Drawing2D.DashStyle.Dot}, Punkte(j).X, Punkte(j).Y, Punkte(j).X, Oben + Höhe)
                    End If
                Next
                g.DrawLines(New Pen(Statistiken(i).Farbe1, 2), Punkte)
                For j = 0 To Statistiken(i).StatistikElemente.Length - 1
                    g.FillRectangle(Statistiken(i).Farbe2, Statistiken(i).StatistikElemente(j).Bereich)
                Next
                'Legende in vier Spalten unter der Grafik
                g.FillRectangle(Statistiken(i).Farbe2, 10 + (k Mod 4) * ((pnl_statistik.ClientSize.Width - 20) \ 4), Oben + Höhe + 12 + (k \ 4) * 13, 8, 8)
                g.DrawString(Get_Aufgabenname(i), Schrift, Brushes.Black, 22 + (k Mod 4) * ((pnl_statistik.ClientSize.Width - 20) \ 4), Oben + Höhe + 10 + (k \ 4) * 13)
                k += 1
            End If
        Next
        g.Dispose()

        ' The finished buffer is copied in one step, so the panel never shows a half-drawn chart.
        e.Graphics.DrawImage(_backBuffer, 0, 0)
    End Sub

    ''' <summary>
    ''' Prints the picture last drawn by pnl_statistik_Paint, so the panel must have been shown.
    ''' </summary>
    Private Sub Drucken_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Drucken.PrintPage
        Dim SeitenTextFont As New Font("Arial", 6)
        Dim sf As New StringFormat()
        Dim Skalierung As Single

        ' The title sits at the top margin, and the chart image starts 100 units below it.
        e.Graphics.DrawString(Übersetzen(465), New Font("Arial", 16, FontStyle.Bold), Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top)

        ' Scaled to the margin width with its aspect ratio kept, as the other print pages do.
        Skalierung = CSng(e.MarginBounds.Width / _backBuffer.Width)
        e.Graphics.DrawImage(_backBuffer, e.MarginBounds.Left, e.MarginBounds.Top + 100, e.MarginBounds.Width, _backBuffer.Height * Skalierung)

        'Seitentext links am Rand
        sf.FormatFlags = StringFormatFlags.DirectionVertical
        e.Graphics.DrawString(Get_Print_SideText(0) & Übersetzen(465), SeitenTextFont, Brushes.Black, e.PageSettings.PrintableArea.Left + 10, e.MarginBounds.Height - 300, sf)
        e.Graphics.DrawString(Get_Print_SideText(1), SeitenTextFont, Brushes.Black, e.PageSettings.PrintableArea.Left, e.MarginBounds.Height - 300, sf)
    End Sub
End Module
