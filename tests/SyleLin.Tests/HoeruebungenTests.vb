''' <summary>
''' Die Hörübungen (Intervall-, Akkord-, Funktionsdiktat, Hörbeispiele) so, wie das Programm sie
''' verbindet: Einstellungsfenster -> Vorbereiten -> Starten in der Symbolleiste -> die Timer
''' spielen vor -> Antworten im Eingabepanel -> Überprüfen -> frm_einzelstatistik -> Ergebnisdatei.
''' </summary>
Public Class HoeruebungenTests

    ''' <summary>Zeigt das Hauptfenster, damit seine Panels sichtbar werden können.</summary>
    Private Function Haupt() As frm_main
        ' Show comes first because a control on a hidden form always reports Visible as False, so
        ' the panel checks in the tests could never pass without it.
        Umgebung.Hauptfenster.Show()
        Return Umgebung.Hauptfenster
    End Function

    ''' <summary>Ruft den privaten Starten-Knopf eines Einstellungsfensters auf.</summary>
    Private Sub Starten(ByVal Einstellungen As Form)
        ' The form is passed both as the object whose handler runs and as the sender, so the start
        ' handler runs as if its own button had been clicked.
        Umgebung.Aufrufen(Einstellungen, "btn_starten_Click", Einstellungen, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Startet über die Symbolleiste und wartet, bis der Zähler des Moduls Anzahl erreicht hat und
    ''' seine Timer stehen.
    ''' </summary>
    Private Sub Vorspielen(ByVal Modul As Type, ByVal Zähler As String, ByVal Anzahl As Integer, ByVal ParamArray Uhren() As String)
        ' Starting goes through the main window's toolbar handler, not the settings form, so
        ' playback begins the way it does after a user clicks Start.
        Umgebung.Aufrufen(Haupt, "btn_starten_Click", Haupt, EventArgs.Empty)
        ' Both parts must hold at once: the module's counter equals Anzahl and every named timer
        ' field is disabled. Checking the counter alone could return while the last item is still
        ' sounding. With no timer names, Uhren.All on the empty array is True and only the counter
        ' counts.
        Umgebung.Warten(Function() CInt(Umgebung.Feld(Modul, Zähler)) = Anzahl AndAlso
                            Uhren.All(Function(u) Not DirectCast(Umgebung.Feld(Modul, u), Timer).Enabled), 60000)
        ' If the wait ended without the counter reaching Anzahl, this assert reports the value it
        ' did reach.
        Assert.Equal(Anzahl, CInt(Umgebung.Feld(Modul, Zähler)))
    End Sub

    ''' <summary>
    ''' Überprüfen über die Symbolleiste; gibt "Punkte/Gesamt Prozent" zurück, wie
    ''' frm_einzelstatistik sie zeigt.
    ''' </summary>
    Private Function Überprüfen() As String
        ' Ergebnis stays Nothing when no frm_einzelstatistik appears, so the caller's string
        ' comparison then fails.
        Dim Ergebnis As String = Nothing
        ' The second lambda is handed forms as they appear, and every form that is not
        ' frm_einzelstatistik is ignored.
        Umgebung.Mit_Dialogen(Sub() Umgebung.Aufrufen(Haupt, "btn_überprüfen_Click", Haupt, EventArgs.Empty),
                              Sub(f)
                                  Dim s = TryCast(f, frm_einzelstatistik)
                                  ' Six points of eight with a label of "75%" give "6/8 75%", the
                                  ' form the tests compare against.
                                  If s IsNot Nothing Then Ergebnis = s.Erreichte_Punkte & "/" & s.Gesamtpunkte & " " & s.lbl_punkte_prozent.Text
                              End Sub)
        Return Ergebnis
    End Function

    ''' <summary>Die gespeicherten Prozentsätze eines Aufgabentyps (ohne den leeren Platzhalter).</summary>
    Private Function Gespeichert(ByVal Typ As Integer) As Single()
        ' Entries whose Datum is Nothing or empty are dropped, and the remaining percentages keep
        ' the order the history returns.
        Return md_xml.Get_Ergebnisse_History(Typ).Where(Function(e) Not String.IsNullOrEmpty(e.Datum)).Select(Function(e) e.Prozentsatz).ToArray()
    End Function

    ''' <summary>Die Auswahlfelder eines Eingabepanels, wie man sie liest: zeilenweise, von links.</summary>
    Private Function Felder(ByVal Panel As Panel) As List(Of ComboBox)
        ' Boxes at (Top 10, Left 50), (10, 10) and (40, 10) come out as (10, 10), (10, 50), (40,
        ' 10). The tests index answers by this order, so it has to match the task order on screen.
        Return Panel.Controls.OfType(Of ComboBox)().OrderBy(Function(c) c.Top).ThenBy(Function(c) c.Left).ToList()
    End Function

    ''' <summary>
    ''' True when the panel holds a label with an OrangeRed background and exactly this text, which
    ''' is how the checked panel shows a correction next to a wrong answer.
    ''' </summary>
    Private Function Korrekturtext(ByVal Panel As Panel, ByVal Text As String) As Boolean
        Return Panel.Controls.OfType(Of Label)().Any(Function(l) l.BackColor = Color.OrangeRed AndAlso l.Text = Text)
    End Function

    ''' <summary>
    ''' Drucken in the toolbar: the page shows the header (dark text at its top) and the answers
    ''' with their marks (OrangeRed).
    ''' </summary>
    Private Sub Druckseite_zeigt_Kopf_und_Korrektur()
        ' The page is rendered from md_print's "_Druck" document onto an 850 by 1100 bitmap.
        Dim Blatt = NotendruckTests.Seite(GetType(md_print), "Druck")
        ' Samples every second pixel, x 50 to 798 and y 50 to 1048, row by row from the top, so
        ' earlier array entries are higher on the page.
        Dim Punkte = (From y In Enumerable.Range(25, 500) From x In Enumerable.Range(25, 375) Select Blatt.GetPixel(2 * x, 2 * y)).ToArray()
        ' The first fifth is the top 100 sampled rows (y 50 to 248); any pixel there with
        ' brightness below 0.3 counts as the header text.
        Assert.Contains(Punkte.Take(Punkte.Length \ 5), Function(p) p.GetBrightness() < 0.3)
        ' Only an exact ARGB match with OrangeRed counts, so anti-aliased edges of the marks do
        ' not need to match.
        Assert.Contains(Punkte, Function(p) p.ToArgb() = Color.OrangeRed.ToArgb())
    End Sub

    <Fact>
    Public Sub Intervalldiktat_wertet_drei_richtige_und_eine_falsche_Antwort()
        Umgebung.Vorbereiten("iris")
        Dim H = Haupt()
        Dim Einstellungen As New frm_intervalle
        Einstellungen.Show()
        Einstellungen.cbo_anzahl_intervalle.SelectedIndex = 0   ' 4 Intervalle
        Einstellungen.txt_pause.Text = "1"
        Einstellungen.int_4.Checked = True                      ' Quarte
        Einstellungen.int_5.Checked = True                      ' Quinte
        Einstellungen.cbo_vorspielmodus.SelectedIndex = 3       ' nur zusammen
        Starten(Einstellungen)
        ' The exercise number set by the start handler; the result is saved under this number,
        ' which is why Gespeichert(0) is read at the end.
        Assert.Equal(0, H.Aktuelle_AufgabenNr)
        Assert.True(H.pnl_int_eingabe.Visible)
        Assert.Equal(H.pnl_int_header.Bottom - 1, H.pnl_toolbar.Top)   ' die Symbolleiste liegt ganz unter dem Kopf

        ' Four intervals are played, and the wait holds until both of the module's timers have
        ' stopped.
        Vorspielen(GetType(md_intervalle), "Aktuelles_Intervall", 4, "_Timer1", "_Timer2")
        Assert.False(H.mnu_main.Enabled)
        ' Only entries 1 to 4 are tasks, and the loop below starts at 1.
        Dim Aufgaben = DirectCast(Umgebung.Feld(GetType(md_intervalle), "Intervalle"), md_intervalle.Intervall_Info())
        Dim Antworten = Felder(H.pnl_int_eingabe)
        Assert.Equal(4, Antworten.Count)
        For i = 1 To 4
            ' Intervall_ID is taken as 1-based and the combo index as 0-based, so ID 2 selects the
            ' second entry.
            Antworten(i - 1).SelectedIndex = Aufgaben(i).Intervall_ID - 1
        Next
        ' ID 1 gives index 1 and ID 2 gives index 0, so task 1 always gets the other of the first
        ' two entries.
        Antworten(0).SelectedIndex = Aufgaben(1).Intervall_ID Mod 2   ' die andere der zwei
        ' The correct text is read before checking, so it can be looked for later among the
        ' OrangeRed correction labels.
        Dim Richtig1 = CStr(Antworten(0).Items(Aufgaben(1).Intervall_ID - 1))

        ' One wrong answer out of four gives 3 of 4 points, that is 75%.
        Assert.Equal("3/4 75%", Überprüfen())
        Druckseite_zeigt_Kopf_und_Korrektur()
        Assert.True(Korrekturtext(H.pnl_int_eingabe, Richtig1))
        Assert.True(H.mnu_main.Enabled)
        ' Exactly one stored value, 75, under the exercise number asserted after starting.
        Assert.Equal({75.0F}, Gespeichert(0))
        H.Hide()
    End Sub

    <Fact>
    Public Sub Akkorddiktat_mit_Umkehrungen_wertet_Akkord_und_Umkehrung_getrennt()
        Umgebung.Vorbereiten("arne")
        Dim H = Haupt()
        Dim Einstellungen As New frm_akkorde
        Einstellungen.Show()
        Einstellungen.cbo_anzahl_intervalle.SelectedIndex = 0   ' 4 Akkorde
        Einstellungen.txt_pause.Text = "1"
        Einstellungen.int_1.Checked = True                      ' Dur
        Einstellungen.int_2.Checked = True                      ' Moll
        Einstellungen.RadioButton6.Checked = True               ' mit Umkehrungen
        Einstellungen.cbo_vorspielmodus.SelectedIndex = 3
        Starten(Einstellungen)
        ' The chord dictation's exercise number, used again in Gespeichert(3).
        Assert.Equal(3, H.Aktuelle_AufgabenNr)
        Assert.True(H.pnl_akk_eingabe.Visible)

        Vorspielen(GetType(md_akkorde), "Aktuelles_Akkorde", 4, "_Timer1", "_Timer2")
        Assert.False(H.mnu_main.Enabled)
        Dim Akkorde = DirectCast(Umgebung.Feld(GetType(md_akkorde), "Akkorde"), md_akkorde.Akkord_Info())
        Dim Antworten = Felder(H.pnl_akk_eingabe)                ' je Akkord: Art, Umkehrung
        ' Four chords with two boxes each give eight boxes.
        Assert.Equal(8, Antworten.Count)
        For i = 1 To 4
            ' The kind box sits at even index 2i-2 and the inversion box at odd index 2i-1; for
            ' chord 2 these are indices 2 and 3. Lösung is 1-based, Umkehrung is used as the index
            ' directly.
            Antworten(2 * i - 2).SelectedIndex = Akkorde(i).Lösung - 1
            Antworten(2 * i - 1).SelectedIndex = Akkorde(i).Umkehrung
        Next
        ' As with the intervals, Lösung Mod 2 picks the other of the first two kinds.
        Antworten(0).SelectedIndex = Akkorde(1).Lösung Mod 2            ' Akkord 1: falsche Art
        ' Adding 1 Mod 4 always changes the index: 3 becomes 0 and 1 becomes 2.
        Antworten(3).SelectedIndex = (Akkorde(2).Umkehrung + 1) Mod 4   ' Akkord 2: falsche Umkehrung

        ' Kind and inversion score separately, so one wrong kind and one wrong inversion cost two
        ' of eight points: 6/8, 75%.
        Assert.Equal("6/8 75%", Überprüfen())
        Druckseite_zeigt_Kopf_und_Korrektur()
        ' The correction shows "Akkord: " plus the name of chord 1's correct kind, read from
        ' var_Akkorde.Auswahl with the 1-based Lösung.
        Assert.True(Korrekturtext(H.pnl_akk_eingabe, "Akkord: " & H.var_Akkorde.Auswahl(Akkorde(1).Lösung)))
        Assert.Equal({75.0F}, Gespeichert(3))
        H.Hide()
    End Sub

    <Fact>
    Public Sub Funktionen_hoeren_wertet_drei_richtige_und_eine_falsche_Funktion()
        Umgebung.Vorbereiten("fritz")
        Dim H = Haupt()
        Dim Einstellungen As New frm_funktionen
        Einstellungen.Show()
        Einstellungen.cbo_anzahl_intervalle.SelectedIndex = 0   ' 4 Funktionen
        Einstellungen.txt_pause.Text = "5"                      ' kleinste Pause, die das Fenster annimmt
        Einstellungen.rdb_dur.Checked = True
        Einstellungen.rdb_1.Checked = True                      ' T, S, D
        Einstellungen.rdb_fb1.Checked = True                    ' ohne Bass
        Starten(Einstellungen)
        ' The exercise number here is 1, matching Gespeichert(1).
        Assert.Equal(1, H.Aktuelle_AufgabenNr)
        Assert.True(H.pnl_fkt_eingabe.Visible)

        ' This module stops on two differently named timers, passed in by name.
        Vorspielen(GetType(md_funktionen), "Aktuelle_Funktion", 4, "_tmr_sekunden", "_tmr_note_aus")
        Assert.False(H.mnu_main.Enabled)
        Dim Aufgaben = DirectCast(Umgebung.Feld(GetType(md_funktionen), "Aufgaben"), md_funktionen.Aufgaben_Info())
        Dim Antworten = Felder(H.pnl_fkt_eingabe)
        Assert.Equal(4, Antworten.Count)
        For i = 1 To 4
            ' The answer is chosen by item text rather than by index, so the order of the items in
            ' the list does not matter.
            Antworten(i - 1).SelectedItem = Aufgaben(i).Funktion.Funktion
        Next
        ' The first list item that differs from task 1's correct function makes exactly one answer
        ' wrong.
        Antworten(0).SelectedItem = Antworten(0).Items.Cast(Of String)().First(Function(f) f <> Aufgaben(1).Funktion.Funktion)

        Assert.Equal("3/4 75%", Überprüfen())
        Druckseite_zeigt_Kopf_und_Korrektur()
        ' The correction label is a translated prefix from md_language followed directly by the
        ' correct function.
        Assert.True(Korrekturtext(H.pnl_fkt_eingabe, md_language.Übersetzen(308) & Aufgaben(1).Funktion.Funktion))
        Assert.Equal({75.0F}, Gespeichert(1))
        H.Hide()
    End Sub

    <Fact>
    Public Sub Hoerbeispiel_wird_zweimal_vorgespielt_und_wertet_Antworten_nach_Stichworten()
        Umgebung.Vorbereiten("hanna")
        Dim H = Haupt()
        Dim Einstellungen As New frm_hörbeispiele
        Einstellungen.Show()
        Einstellungen.cbo_anzahl_intervalle.SelectedIndex = 1   ' zweimal vorspielen
        Einstellungen.txt_pause.Text = "10"                     ' kleinste Pause, die das Fenster annimmt
        Starten(Einstellungen)
        ' The exercise number for listening examples, also used in Gespeichert(18).
        Assert.Equal(18, H.Aktuelle_AufgabenNr)
        Assert.True(H.pnl_hörbeispiele_eingabe.Visible)
        Assert.False(H.grd_hörbeispiele.Visible)
        Assert.True(H.pnl_hörbeispiele_header.Top >= H.mnu_main.Bottom)   ' das Menü bleibt frei

        ' Das zweite Vorspielen kommt nur, wenn das Ende des ersten HörbeispielFortsetzen auslöst.
        Vorspielen(GetType(md_hörbeispiele), "Aktuelle_Vorspielung", 2, "_Timer1")
        ' The label ends with "(2/2)" only after the second playing has started.
        Assert.EndsWith("(2/2)", H.lbl_hörbeispiele_vorspielung.Text)
        ' Reads element 0 of one of the module's String-array fields and uses it as the expected
        ' keyword.
        Dim Stichwort = Function(Name As String) CStr(DirectCast(Umgebung.Feld(GetType(md_hörbeispiele), Name), String())(0))
        H.txt_hörbeispiele_antwort1.Text = "Ich meine: " & Stichwort("Lösungen1")
        ' This text contains no keyword, so answer 2 is the one wrong item.
        H.txt_hörbeispiele_antwort2.Text = "weiß nicht"
        Dim Begründungen = 0
        ' A reason box is only filled when it is visible, and each filled one adds a point to the
        ' expected total.
        If H.txt_hörbeispiele_begründung1.Visible Then H.txt_hörbeispiele_begründung1.Text = Stichwort("Begründungen1") : Begründungen += 1
        If H.txt_hörbeispiele_begründung2.Visible Then H.txt_hörbeispiele_begründung2.Text = Stichwort("Begründungen2") : Begründungen += 1

        ' Two answers plus one point per visible reason box.
        Dim Gesamt = 2 + Begründungen
        ' With Gesamt 2 the expected text is "1/2 50%"; with 3, 100/3*2 rounds to 66.7, and the
        ' number is formatted in the current culture.
        Assert.Equal((Gesamt - 1) & "/" & Gesamt & " " & Math.Round(100 / Gesamt * (Gesamt - 1), 1) & "%", Überprüfen())
        Assert.True(H.grd_hörbeispiele.Visible)
        ' The grid's bounds must lie entirely inside its parent's client area.
        Assert.True(H.grd_hörbeispiele.Parent.ClientRectangle.Contains(H.grd_hörbeispiele.Bounds))
        Assert.Equal(Color.LightGreen, H.txt_hörbeispiele_antwort1.BackColor)
        Assert.Equal(Color.OrangeRed, H.txt_hörbeispiele_antwort2.BackColor)
        ' The resolution label for answer 2 shows the module's Anz_Lösung2 value unchanged.
        Assert.Equal(Umgebung.Feld(GetType(md_hörbeispiele), "Anz_Lösung2"), H.lbl_hörbeispiele_auflösung_antwort2.Text)
        ' Only the count is checked, because the percentage depends on how many reason boxes were
        ' shown.
        Assert.Equal(1, Gespeichert(18).Length)
        H.Hide()
    End Sub

    <Fact>
    Public Sub Einstellungen_merken_speichert_und_laedt_alle_vier_Einstellungsfenster()
        Umgebung.Vorbereiten("mira")
        Haupt()
        Dim Int As New frm_intervalle
        Int.Show()
        ' The merken box has to be checked before starting, or the next new window finds nothing
        ' stored.
        Int.chk_einstellungen_merken.Checked = True
        Int.cbo_anzahl_intervalle.SelectedIndex = 2 : Int.txt_pause.Text = "7"
        Int.int_2.Checked = True : Int.int_trit.Checked = True : Int.rdb_alle_intervalle.Checked = True
        Int.cbo_richtung.SelectedIndex = 2 : Int.cbo_tiefster_ton.SelectedIndex = 12 : Int.cbo_höchster_ton.SelectedIndex = 40
        Int.cbo_vorspielmodus.SelectedIndex = 1
        Starten(Int)
        ' A fresh instance can only get these values from the stored settings.
        Int = New frm_intervalle
        Int.Show()
        Assert.Equal({2, 2, 12, 40, 1}, {Int.cbo_anzahl_intervalle.SelectedIndex, Int.cbo_richtung.SelectedIndex, Int.cbo_tiefster_ton.SelectedIndex, Int.cbo_höchster_ton.SelectedIndex, Int.cbo_vorspielmodus.SelectedIndex})
        Assert.Equal("7", Int.txt_pause.Text)
        ' int_1 coming back unchecked shows that unchecked boxes are restored as well, not only
        ' checked ones.
        Assert.Equal({False, True, True, True}, {Int.int_1.Checked, Int.int_2.Checked, Int.int_trit.Checked, Int.rdb_alle_intervalle.Checked})
        Int.Close()

        Dim Akk As New frm_akkorde
        Akk.Show()
        Akk.chk_einstellungen_merken.Checked = True
        Akk.cbo_anzahl_intervalle.SelectedIndex = 3 : Akk.txt_pause.Text = "6"
        Akk.int_3.Checked = True : Akk.int_7.Checked = True : Akk.RadioButton6.Checked = True
        Akk.cbo_tiefster_ton.SelectedIndex = 10 : Akk.cbo_höchster_ton.SelectedIndex = 50 : Akk.cbo_vorspielmodus.SelectedIndex = 2
        Starten(Akk)
        Akk = New frm_akkorde
        Akk.Show()
        Assert.Equal({3, 10, 50, 2}, {Akk.cbo_anzahl_intervalle.SelectedIndex, Akk.cbo_tiefster_ton.SelectedIndex, Akk.cbo_höchster_ton.SelectedIndex, Akk.cbo_vorspielmodus.SelectedIndex})
        Assert.Equal("6", Akk.txt_pause.Text)
        Assert.Equal({False, True, True, True}, {Akk.int_1.Checked, Akk.int_3.Checked, Akk.int_7.Checked, Akk.RadioButton6.Checked})
        Akk.Close()

        Dim Fkt As New frm_funktionen
        Fkt.Show()
        Fkt.chk_einstellungen_merken.Checked = True
        Fkt.cbo_anzahl_intervalle.SelectedIndex = 5 : Fkt.txt_pause.Text = "8"
        Fkt.rdb_moll.Checked = True : Fkt.rdb_3.Checked = True : Fkt.rdb_fb2.Checked = True
        Starten(Fkt)
        Fkt = New frm_funktionen
        Fkt.Show()
        Assert.Equal(5, Fkt.cbo_anzahl_intervalle.SelectedIndex)
        Assert.Equal("8", Fkt.txt_pause.Text)
        Assert.Equal({True, True, True}, {Fkt.rdb_moll.Checked, Fkt.rdb_3.Checked, Fkt.rdb_fb2.Checked})
        Fkt.Close()

        Dim Hör As New frm_hörbeispiele
        Hör.Show()
        Hör.chk_einstellungen_merken.Checked = True
        Hör.cbo_anzahl_intervalle.SelectedIndex = 3 : Hör.txt_pause.Text = "20"
        Starten(Hör)
        Hör = New frm_hörbeispiele
        Hör.Show()
        Assert.Equal(3, Hör.cbo_anzahl_intervalle.SelectedIndex)
        Assert.Equal("20", Hör.txt_pause.Text)
        Hör.Close()
        ' The main window was shown by Haupt() at the start and is hidden again here.
        Umgebung.Hauptfenster.Hide()
    End Sub

    ''' <summary>
    ''' Die ausgebesserten Regeln (SLIPS.md 1, 5, 8, 12): die angezeigte Richtung ist die
    ''' gespielte; das Funktionen-Panel wächst mit der Anzahl; Dur und Moll sind auch auf Englisch
    ''' in Umkehrung Dreiklänge; die Tg hat die Töne der Dp, nicht der Tp.
    ''' </summary>
    <Fact>
    Public Sub Ausgebesserte_Regeln_der_Hoeruebungen()
        Umgebung.Vorbereiten("rolf")
        Dim H = Haupt()

        Dim Int As New frm_intervalle
        Int.Show()
        Int.cbo_anzahl_intervalle.SelectedIndex = 0 : Int.int_5.Checked = True
        Int.cbo_richtung.SelectedIndex = 1                      ' Nur abwärts
        Starten(Int)
        ' This cell of the display grid must hold md_language text 111, the text for the chosen
        ' direction.
        Assert.Equal(md_language.Übersetzen(111), H.grd_int_anzeige.Rows(3).Cells(1).Value)
        Dim Intervalle = DirectCast(Umgebung.Feld(GetType(md_intervalle), "Intervalle"), md_intervalle.Intervall_Info())
        ' A fifth is 7 semitones, so for every task the second note lies 7 below the first: 67
        ' then gives 60.
        Assert.All(Intervalle.Skip(1), Sub(i) Assert.Equal(i.MIDI_Erster_Ton - 7, CInt(i.MIDI_Zweiter_Ton)))

        ' Setting the height to 1 first shows that starting the exercise recalculates it.
        H.pnl_fkt_eingabe.Height = 1
        Dim Fkt As New frm_funktionen
        Fkt.Show()
        Fkt.cbo_anzahl_intervalle.SelectedIndex = 5             ' 9 Funktionen: drei Reihen
        Starten(Fkt)
        ' 10 + 2 * 70 + 68 = 218 for three rows of function boxes.
        Assert.Equal(10 + 2 * 70 + 68, H.pnl_fkt_eingabe.Height)

        md_language.SpracheÄndern(1)
        Dim Akk As New frm_akkorde
        Akk.Show()
        Akk.int_1.Checked = True : Akk.int_2.Checked = True     ' Major, Minor
        Akk.RadioButton6.Checked = True
        Starten(Akk)
        md_language.SpracheÄndern(0)
        Dim Akkorde = DirectCast(Umgebung.Feld(GetType(md_akkorde), "Akkorde"), md_akkorde.Akkord_Info())
        ' Every chord, even with inversions, must have exactly three MIDI notes.
        Assert.All(Akkorde.Skip(1), Sub(a) Assert.Equal(3, a.MIDI_Noten.Length))

        ' Each tone is written as "TonNr/Vorzeichen" and the parts are sorted before joining, so
        ' two functions compare equal when they share the same tones in any order.
        Dim Töne = Function(Funktion As String) String.Join(" ", md_harmonie.Funktions_Töne(Funktion, "", 0, False).Select(Function(t) t.TonNr & "/" & t.Vorzeichen).OrderBy(Function(s) s))
        Assert.Equal(Töne("Dp"), Töne("Tg"))
        Assert.NotEqual(Töne("Tp"), Töne("Tg"))
        H.Hide()
    End Sub
End Class
