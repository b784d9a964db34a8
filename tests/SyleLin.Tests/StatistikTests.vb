Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Threading

''' <summary>
''' Results, statistics and printing: the chart of one exercise type, the statistics overview and
''' its printed page, music paper, and the results file across cultures.
''' </summary>
Public Class StatistikTests
    <Fact>
    Public Sub Einzelstatistik_zeichnet_einen_Punkt_je_Ergebnis_und_speichert_das_aktuelle()
        Umgebung.Vorbereiten("anna")
        md_xml.Add_Ergebnisse_History(0, 40)
        md_xml.Add_Ergebnisse_History(0, 90)
        Dim Ergebnis As New frm_einzelstatistik With {.Gesamtpunkte = 10, .Erreichte_Punkte = 6, .Aufgabentyp = 0}
        Ergebnis.Show()
        Ergebnis.Panel1.DrawToBitmap(New Bitmap(Ergebnis.Panel1.Width, Ergebnis.Panel1.Height), Ergebnis.Panel1.ClientRectangle)

        Dim Punkte = DirectCast(Umgebung.Feld(Ergebnis, "Ergebnisse"), md_xml.Ergebnis_Info())
        Dim Bild = DirectCast(Umgebung.Feld(Ergebnis, "_backBuffer"), Bitmap)
        Assert.Equal({40.0F, 90.0F, 60.0F}, Punkte.Select(Function(p) p.Prozentsatz).ToArray())
        ' Left to right in order, higher (smaller Y) for a better percentage; the current one red.
        Assert.True(Punkte(0).Bereich.X < Punkte(1).Bereich.X AndAlso Punkte(1).Bereich.X < Punkte(2).Bereich.X)
        Assert.True(Punkte(1).Bereich.Y < Punkte(2).Bereich.Y AndAlso Punkte(2).Bereich.Y < Punkte(0).Bereich.Y)
        Assert.Equal(Color.DarkBlue.ToArgb(), Farbe(Bild, Punkte(0).Bereich))
        Assert.Equal(Color.Red.ToArgb(), Farbe(Bild, Punkte(2).Bereich))

        ' The mouse over a point shows its percentage.
        Dim Mitte = Mittelpunkt(Punkte(1).Bereich)
        Umgebung.Aufrufen(Ergebnis, "Panel1_MouseMove", Ergebnis.Panel1, New MouseEventArgs(MouseButtons.None, 0, Mitte.X, Mitte.Y, 0))
        Assert.Equal("90%", Ergebnis.txt_ergebnis.Text)

        ' Closing saves the current result after the two stored ones.
        Ergebnis.Close()
        Assert.Equal({40.0F, 90.0F, 60.0F}, md_xml.Get_Ergebnisse_History(0).Select(Function(p) p.Prozentsatz).ToArray())
    End Sub

    <Fact>
    Public Sub Statistikansicht_zeichnet_jede_Reihe_und_blendet_eine_aus()
        Dim Haupt = Umgebung.Hauptfenster
        Dim Panel = Statistik_Zeigen()
        Try
            Dim Reihen = DirectCast(Umgebung.Feld(GetType(md_statistik), "Statistiken"), md_statistik.Statistik_Info())
            Dim Bild = DirectCast(Umgebung.Feld(GetType(md_statistik), "_backBuffer"), Bitmap)
            Assert.True(Haupt.tab_statistiken.Visible)
            Assert.Same(Haupt.TabPage1, Panel.Parent)
            For Each Reihe In {Reihen(0), Reihen(1)}
                Assert.Equal(2, Reihe.StatistikElemente.Length)
                Assert.True(Reihe.StatistikElemente(0).Bereich.X < Reihe.StatistikElemente(1).Bereich.X)
                Assert.True(Reihe.StatistikElemente(1).Bereich.Y < Reihe.StatistikElemente(0).Bereich.Y)
                Assert.All(Reihe.StatistikElemente, Sub(p) Assert.Equal(Reihe.Farbe1.ToArgb(), Farbe(Bild, p.Bereich)))
            Next

            ' The settings window hides the first series; the second stays.
            Umgebung.Mit_Dialogen(Sub() Umgebung.Aufrufen(Haupt, "btn_statistik_einstellungen_Click", Haupt, EventArgs.Empty),
                                  Sub(f)
                                      Dim Einstellungen = DirectCast(f, frm_statistik_einstellungen)
                                      Einstellungen.lst_elemente.SetItemChecked(0, False)
                                      Umgebung.Aufrufen(Einstellungen, "Button1_Click", Einstellungen, EventArgs.Empty)
                                  End Sub)
            Reihen = DirectCast(Umgebung.Feld(GetType(md_statistik), "Statistiken"), md_statistik.Statistik_Info())
            Assert.False(Reihen(0).Visible)
            Assert.True(Reihen(1).Visible)
            Panel.DrawToBitmap(New Bitmap(Panel.Width, Panel.Height), Panel.ClientRectangle)
            Assert.All(Reihen(0).StatistikElemente, Sub(p) Assert.NotEqual(Color.DarkBlue.ToArgb(), Farbe(Bild, p.Bereich)))
            Assert.All(Reihen(1).StatistikElemente, Sub(p) Assert.Equal(Color.DarkRed.ToArgb(), Farbe(Bild, p.Bereich)))
        Finally
            Haupt.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub Statistikseite_zeigt_Überschrift_und_Übersicht()
        Try
            Statistik_Zeigen()
            Dim Seite = Seite_Drucken(DirectCast(Umgebung.Feld(GetType(md_statistik), "_Drucken"), PrintDocument))
            ' The heading at the top margin, the overview with both series 100 below it. The side
            ' text can't be checked here: libgdiplus draws no DirectionVertical text from a point.
            Assert.True(Pixel_Zählen(Seite, New Rectangle(Rand.Left, Rand.Top, Rand.Width, 40), Function(c) c.GetBrightness() < 0.6) > 100)
            Dim Übersicht As New Rectangle(Rand.Left, Rand.Top + 100, Rand.Width, 400)
            Assert.True(Pixel_Zählen(Seite, Übersicht, Function(c) c.B > 100 AndAlso c.R < 60 AndAlso c.G < 60) > 200)
            Assert.True(Pixel_Zählen(Seite, Übersicht, Function(c) c.R > 100 AndAlso c.B < 60 AndAlso c.G < 60) > 200)
        Finally
            Umgebung.Hauptfenster.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub Notenpapier_zeigt_die_gewählte_Zahl_an_Systemen_und_druckt_auf_den_Drucker()
        Umgebung.Vorbereiten("anna")
        ' Not shown: under Mono without a printer its Load fails on DefaultPageSettings.Margins.
        Dim Papier As New frm_druck_notenpapier
        Papier.txt_anzahl_systeme.Text = "3"
        Umgebung.Aufrufen(Papier, "Button5_Click", Papier, EventArgs.Empty)
        Dim Seite = Seite_Drucken(Papier.Druck)
        Assert.Equal(3 * 5, Linien_Zählen(Seite, Seite.Width \ 2))

        ' Drucken, OK in the print dialog: the page goes to the printer, even after Mono's preview
        ' control has left its preview controller on the document.
        Papier.Druck.PrintController = New PreviewPrintController
        Dim Steuerung As PrintController = Nothing
        AddHandler Papier.Druck.BeginPrint, Sub(s, e)
                                               Steuerung = Papier.Druck.PrintController
                                               e.Cancel = True   ' no printer here
                                           End Sub
        Umgebung.Mit_Dialogen(Sub() Umgebung.Aufrufen(Papier, "Button3_Click", Papier, EventArgs.Empty),
                              Sub(f) f.DialogResult = DialogResult.OK)
        Assert.IsType(Of StandardPrintController)(Steuerung)
    End Sub

    <Fact>
    Public Sub Ergebnisdatei_gilt_unter_deutscher_und_englischer_Kultur()
        Umgebung.Vorbereiten("anna")
        Dim Vorher = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            md_xml.Add_Ergebnisse_History(2, 87.5)
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
            Assert.Equal(87.5F, md_xml.Get_Ergebnisse_History(2)(0).Prozentsatz)
            md_xml.Add_Ergebnisse_History(2, 12.5)
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            Assert.Equal({87.5F, 12.5F}, md_xml.Get_Ergebnisse_History(2).Select(Function(p) p.Prozentsatz).ToArray())
            ' A line an earlier version wrote under de-DE, with a decimal comma, still reads.
            File.AppendAllText(md_xml.Pfad_Benutzer & "anna_res.xml", "<result 2>33,5" & vbLf & "<result 2>01.02.2026" & vbLf)
            Assert.Equal(33.5F, md_xml.Get_Ergebnisse_History(2).Last().Prozentsatz)
        Finally
            Thread.CurrentThread.CurrentCulture = Vorher
        End Try
    End Sub

    ''' <summary>Two results each of types 0 and 1, then the statistics menu item; the panel is drawn.</summary>
    Private Function Statistik_Zeigen() As Panel
        Umgebung.Vorbereiten("anna")
        md_xml.Add_Ergebnisse_History(0, 40)
        md_xml.Add_Ergebnisse_History(0, 90)
        md_xml.Add_Ergebnisse_History(1, 20)
        md_xml.Add_Ergebnisse_History(1, 70)
        Umgebung.Hauptfenster.Show()
        Umgebung.Aufrufen(Umgebung.Hauptfenster, "StatistikToolStripMenuItem_Click", Umgebung.Hauptfenster, EventArgs.Empty)
        Dim Panel = DirectCast(Umgebung.Feld(GetType(md_statistik), "_pnl_statistik"), Panel)
        Panel.DrawToBitmap(New Bitmap(Panel.Width, Panel.Height), Panel.ClientRectangle)
        Return Panel
    End Function

    ''' <summary>Letter paper in hundredths of an inch with the default margins of one inch.</summary>
    Private Shared ReadOnly Rand As New Rectangle(100, 100, 650, 900)

    ''' <summary>
    ''' Renders page 1 onto a white page bitmap as a PreviewPrintController would. Under Mono that
    ''' controller refuses to start without an installed printer (InvalidPrinterException), so the
    ''' document's PrintPage is raised here directly.
    ''' </summary>
    Private Shared Function Seite_Drucken(ByVal Dokument As PrintDocument) As Bitmap
        Dim Seite As New Bitmap(850, 1100)
        Using g = Graphics.FromImage(Seite)
            g.Clear(Color.White)
            Dim Seitenereignis As New PrintPageEventArgs(g, Rand, New Rectangle(0, 0, 850, 1100), New PageSettings())
            GetType(PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Dokument, {Seitenereignis})
            Assert.False(Seitenereignis.HasMorePages)
        End Using
        Return Seite
    End Function

    Private Shared Function Mittelpunkt(ByVal Bereich As Rectangle) As Point
        Return New Point(Bereich.X + Bereich.Width \ 2, Bereich.Y + Bereich.Height \ 2)
    End Function

    Private Shared Function Farbe(ByVal Bild As Bitmap, ByVal Bereich As Rectangle) As Integer
        Return Bild.GetPixel(Mittelpunkt(Bereich).X, Mittelpunkt(Bereich).Y).ToArgb()
    End Function

    Private Shared Function Dunkel(ByVal Bild As Bitmap, ByVal X As Integer, ByVal Y As Integer) As Boolean
        Return Bild.GetPixel(X, Y).GetBrightness() < 0.6
    End Function

    Private Shared Function Pixel_Zählen(ByVal Bild As Bitmap, ByVal Bereich As Rectangle, ByVal Bedingung As Func(Of Color, Boolean)) As Integer
        Dim Anzahl As Integer = 0
        For X As Integer = Bereich.Left To Bereich.Right - 1
            For Y As Integer = Bereich.Top To Bereich.Bottom - 1
                If Bedingung(Bild.GetPixel(X, Y)) Then Anzahl += 1
            Next
        Next
        Return Anzahl
    End Function

    ''' <summary>Counts the dark runs down one column of the page, i.e. the lines crossing it.</summary>
    Private Shared Function Linien_Zählen(ByVal Bild As Bitmap, ByVal X As Integer) As Integer
        Dim Anzahl As Integer = 0
        For Y As Integer = 1 To Bild.Height - 1
            If Dunkel(Bild, X, Y) AndAlso Not Dunkel(Bild, X, Y - 1) Then Anzahl += 1
        Next
        Return Anzahl
    End Function
End Class
