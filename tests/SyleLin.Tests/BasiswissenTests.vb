''' <summary>
''' Die schriftlichen Basiswissen-Übungen (Kadenzen, Tonleitern, Noten ablesen und aufschreiben,
''' transponierende Instrumente, Transponieren, Tonarten ablesen), so wie das Programm sie
''' verbindet: Einstellungsfenster -> Starten -> Vorbereiten des Moduls -> Eingabe auf ctl_tonsatz
''' (Maus) oder in den Eingabefeldern -> Überprüfen über den Menüpunkt des Notenblatts ->
''' frm_einzelstatistik -> Ergebnisdatei. Danach die Regeln, auf denen die Prüfungen stehen.
''' </summary>
Public Class BasiswissenTests

    ''' <summary>Zeigt das Hauptfenster; ctl_tonsatz lädt dann beim Einfügen, wie im Programm.</summary>
    Private Function Haupt() As frm_main
        ' Each call shows the same shared window and returns it, so tests that write Haupt.var_...
        ' call this again and read the state of that one instance, not of a new window.
        Umgebung.Hauptfenster.Show()
        Return Umgebung.Hauptfenster
    End Function

    ''' <summary>
    ''' Zeigt ein Einstellungsfenster (sein Load übersetzt die Listen), stellt es ein und drückt
    ''' Starten.
    ''' </summary>
    Private Sub Starten(Of T As {Form, New})(ByVal Einstellen As Action(Of T))
        ' Show comes before Einstellen so the Load handler has already filled the lists that the
        ' settings then check by index.
        Dim Fenster As New T
        Fenster.Show()
        Einstellen(Fenster)
        ' The start button's handler is run by name with the window as sender, as a click on the
        ' button would run it.
        Umgebung.Aufrufen(Fenster, "btn_starten_Click", Fenster, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Ein Mausklick auf das Notenblatt: Vorzeichen über die Werkzeugleiste, dann die Stelle und
    ''' die Tonhöhe in Zeile 1 (oben) oder 3 (unten) nach dem Schlüssel der Zeile.
    ''' </summary>
    Private Sub Schreiben(ByVal Ts As ctl_tonsatz, ByVal Zeile As Integer, ByVal Stelle As Integer, ByVal Tonhöhe As Integer, ByVal Oktave As Integer, ByVal Vorzeichen As Integer)
        ' The accidental is picked on the toolbar before the click: 1 selects the sharp, 2 the
        ' flat, and 0 leaves the toolbar as it is.
        If Vorzeichen = 1 Then Umgebung.Aufrufen(Ts, "btn_kreuz_Click", Ts, EventArgs.Empty)
        If Vorzeichen = 2 Then Umgebung.Aufrufen(Ts, "btn_b_Click", Ts, EventArgs.Empty)
        ' Row 1 uses the public clef of the control, while row 3 reads the private field
        ' Schlüssel2, so the two staves can have different clefs.
        Dim Schlüssel As Integer = If(Zeile = 1, Ts.Notenschlüssel, CInt(Umgebung.Feld(Ts, "Schlüssel2")))
        ' x is the centre of slot Stelle in a 660-pixel band that starts at 125; with Anzahl_Noten
        ' = 8 and Stelle = 1 that gives 125 + 660 * 0.5 / 8 = 166.25, which is passed on as 166.
        Dim x As Double = 125 + 660 * (Stelle - 0.5) / CInt(Umgebung.Feld(Ts, "Anzahl_Noten"))
        ' Each staff step is 5 pixels, and a higher Tonhöhe or Oktave gives a smaller y; for row
        ' 1, Tonhöhe 1, Oktave 0 and Schlüssel 0 that is 75 + 20 + 5 * 6 = 125. The clef picks an
        ' offset from the array, so a clef value outside 0 to 3 throws.
        Dim y As Integer = If(Zeile = 1, 75, 190) + 20 + 5 * ((7 - Tonhöhe) - 7 * Oktave - {0, 6, 8, 12}(Schlüssel))
        ' The protected OnMouseDown is invoked through reflection, so the control's own mouse-down
        ' handling places the note exactly as it would for a real left click at (x, y).
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(Ts, {New MouseEventArgs(MouseButtons.Left, 1, CInt(x), y, 0)})
    End Sub

    ''' <summary>Ein anderes Vorzeichen für dieselbe Stufe: die falsche Antwort.</summary>
    Private Function Anders(ByVal Vorzeichen As Integer) As Integer
        ' This maps 0 to 1, 1 to 2 and 2 to 0, so for any accidental from 0 to 2 the result always
        ' differs from the one passed in.
        Return (Vorzeichen + 1) Mod 3
    End Function

    ''' <summary>
    ''' Überprüfen über den Menüpunkt des Notenblatts; gibt "Punkte/Gesamt" zurück, wie
    ''' frm_einzelstatistik sie zeigt.
    ''' </summary>
    Private Function Überprüfen(ByVal Ts As ctl_tonsatz) As String
        ' This stays Nothing unless a frm_einzelstatistik appears while the menu handler runs, and
        ' the caller's Assert.Equal then fails against the expected score.
        Dim Ergebnis As String = Nothing
        Umgebung.Mit_Dialogen(Sub() Umgebung.Aufrufen(Ts, "ToolStripMenuItem1_Click", Ts, EventArgs.Empty),
                              Sub(f)
                                  Dim s = TryCast(f, frm_einzelstatistik)
                                  If s IsNot Nothing Then Ergebnis = s.Erreichte_Punkte & "/" & s.Gesamtpunkte
                              End Sub)
        Return Ergebnis
    End Function

    ''' <summary>Der zuletzt gespeicherte Prozentsatz eines Aufgabentyps.</summary>
    Private Function Gespeichert(ByVal Typ As Integer) As Single
        ' The last history entry that has a non-empty Datum is taken. Last throws if the type has
        ' no such entry, so the check must already have saved a result.
        Return md_xml.Get_Ergebnisse_History(Typ).Last(Function(e) Not String.IsNullOrEmpty(e.Datum)).Prozentsatz
    End Function

    ''' <summary>
    ''' The named field of a module type is read through Umgebung.Feld and converted with CType,
    ''' which throws if the stored value does not fit T.
    ''' </summary>
    Private Function Feld(Of T)(ByVal Modul As Type, ByVal Name As String) As T
        Return CType(Umgebung.Feld(Modul, Name), T)
    End Function

    <Fact>
    Public Sub Kadenz_in_Moll_wird_vierstimmig_mit_der_Maus_geschrieben_und_je_Akkord_gewertet()
        Umgebung.Vorbereiten("kai")
        Haupt()
        Starten(Of frm_kadenzen)(Sub(f)
                                     f.cbo_erweitert.Checked = True
                                     f.cbo_leicht.Checked = True
                                     f.cbo_moll.Checked = True
                                 End Sub)
        Dim Ts = Feld(Of ctl_tonsatz)(GetType(md_kadenzen), "TonsatzControl")
        Dim Aufgaben = Feld(Of md_kadenzen.Aufgaben_Info())(GetType(md_kadenzen), "Aufgaben")
        ' The task array starts at index 1, so Skip(1) drops the unused element 0 before the
        ' function names are compared.
        Assert.Equal({"t", "s", "dP", "tP", "sP", "Dv", "D", "t"}, Aufgaben.Skip(1).Select(Function(a) a.Funktionsbezeichnung))

        ' Vier Stimmen je Akkord, der Grundton verdoppelt; die Terz der Dominante (7) mit falschem Vorzeichen.
        For i = 1 To 8
            For Stimme = 1 To 4
                Umgebung.Aufrufen(Ts, "btn_stimme_" & Stimme & "_Click", Ts, EventArgs.Empty)
                ' A chord with three tones wraps voice 4 back to index 0, which doubles the first
                ' tone; for example, Length 3 and Stimme 4 give (4 - 1) Mod 3 = 0.
                Dim Ton = Aufgaben(i).Töne((Stimme - 1) Mod Aufgaben(i).Töne.Length)
                ' Only voice 2 of chord 7 gets a wrong accidental, so exactly one chord out of
                ' eight is wrong.
                Schreiben(Ts, 1, i, Ton.TonNr, 0, If(i = 7 And Stimme = 2, Anders(Ton.Vorzeichen), Ton.Vorzeichen))
            Next
        Next
        ' One wrong note costs its whole chord and nothing more, which gives 7 of 8.
        Assert.Equal("7/8", Überprüfen(Ts))
        ' 7 / 8 is stored as 87.5 under result type 11.
        Assert.Equal(87.5F, Gespeichert(11))
        ' Voice 2 of chord 7 is the note written with the wrong accidental, and it is coloured red
        ' after the check.
        Assert.Equal(Brushes.Red, Ts.TaktNoten(1, 7, 2).Farbe)
    End Sub

    <Fact>
    Public Sub Tonleitern_aus_allen_drei_Einstellungsfenstern_werden_Ton_fuer_Ton_gewertet()
        Umgebung.Vorbereiten("tina")
        Haupt()
        ' Each key is the scale name that the started task must report, and each value starts one
        ' of the three settings windows.
        Dim Starts As New Dictionary(Of String, Action) From {
            {"Harmonisches Moll", Sub() Starten(Of frm_tonleitern_durmoll)(Sub(f)
                                                                              f.cbo_moll.Checked = True
                                                                              f.lst_moll.SetItemChecked(1, True)
                                                                              f.cbo_schwer.Checked = True
                                                                          End Sub)},
            {"Dorisch", Sub() Starten(Of frm_tonleitern_kirchen)(Sub(f) f.lst_Tonleitern.SetItemChecked(1, True))},
            {"Spanische Tonleiter", Sub() Starten(Of frm_andere_tonleitern)(Sub(f) f.lst_Tonleitern.SetItemChecked(4, True))}}

        For Each Start In Starts
            Start.Value.Invoke()
            Dim Aufgabe = Feld(Of md_skalen.Aufgaben_Info)(GetType(md_skalen), "Aufgabe")
            Dim Ts = Feld(Of ctl_tonsatz)(GetType(md_skalen), "NotenCtl")
            Assert.Equal(Start.Key, Aufgabe.SkalaBezeichnung)
            Dim n As Integer = Aufgabe.Töne.Length
            For i = 0 To n - 1
                Dim Ton = Aufgabe.Töne(i)
                ' Each tone goes into its own slot in octave 0, and only the third tone (index 2)
                ' gets a wrong accidental.
                Schreiben(Ts, 1, i + 1, Ton.TonNr, 0, If(i = 2, Anders(Ton.Vorzeichen), Ton.Vorzeichen))
            Next
            Assert.Equal((n - 1) & "/" & n, Überprüfen(Ts))
            ' The stored percentage is rounded to one decimal: n = 8 gives 87.5, and n = 7 gives
            ' 85.714…, stored as 85.7.
            Assert.Equal(CSng(Math.Round(100 / n * (n - 1), 1)), Gespeichert(12))
        Next
    End Sub

    ''' <summary>Der deutsche Notenname, wie ihn der Lernende eintippt.</summary>
    Private Function Notenname(ByVal Note As ctl_tonsatz.Noten_Info) As String
        ' Tonhöhe 1 to 7 selects c to h, and accidental 1 adds "is" while 2 adds "es". The
        ' replacements turn "ees", "aes" and "hes" into "es", "as" and "b"; for example, Tonhöhe 7
        ' with accidental 2 gives "hes", then "b".
        Dim Name As String = ("cdefgah".Substring(Note.Tonhöhe - 1, 1) & {"", "is", "es"}(Note.Vorzeichen)).Replace("ees", "es").Replace("aes", "as").Replace("hes", "b")
        ' Octave -2 is written with a capital letter, so "c" becomes "C".
        If Note.Oktave = -2 Then Name = Char.ToUpper(Name(0)) & Name.Substring(1)
        ' Octave 0 adds one apostrophe and octave 1 adds two, while any other octave adds none.
        Return Name & If(Note.Oktave = 0, "'", If(Note.Oktave = 1, "''", ""))
    End Function

    <Fact>
    Public Sub Noten_ablesen_im_Bassschluessel_wertet_die_eingetippten_Namen()
        Umgebung.Vorbereiten("nora")
        Haupt()
        Starten(Of frm_noten_lesen)(Sub(f)
                                        ' Index 4 must give eight notes, and the third radio
                                        ' button must give clef 3, as the asserts below check.
                                        f.cbo_anzahl_intervalle.SelectedIndex = 4
                                        f.RadioButton3.Checked = True
                                    End Sub)
        Dim Ts = Feld(Of ctl_tonsatz)(GetType(md_noten_ablesen), "TonsatzControl")
        Dim Aufgabe = Feld(Of md_noten_ablesen.Aufgaben_Info)(GetType(md_noten_ablesen), "Aufgabe")
        Dim Eingabe = Feld(Of TextBox())(GetType(md_noten_ablesen), "txt_lösung")
        Assert.Equal(3, Ts.Notenschlüssel)
        Assert.Equal(8, Aufgabe.Anzahl)
        For i = 1 To 8
            ' The given notes are read from voice slot 4, and note 5 gets one extra apostrophe,
            ' which names the wrong octave.
            Eingabe(i).Text = Notenname(Ts.TaktNoten(1, i, 4)) & If(i = 5, "'", "")
        Next
        Assert.Equal("7/8", Überprüfen(Ts))
        Assert.Equal(87.5F, Gespeichert(13))
        ' The one wrong answer field is marked OrangeRed.
        Assert.Equal(Color.OrangeRed, Eingabe(5).BackColor)
    End Sub

    <Fact>
    Public Sub Noten_aufschreiben_im_Altschluessel_mit_der_Maus_vergleicht_Hoehe_Oktave_und_Vorzeichen()
        Umgebung.Vorbereiten("otto")
        Haupt()
        Starten(Of frm_noten_aufschreiben)(Sub(f)
                                               ' Index 0 gives four notes, and the fourth radio
                                               ' button gives clef 1.
                                               f.cbo_anzahl_intervalle.SelectedIndex = 0
                                               f.RadioButton4.Checked = True
                                           End Sub)
        Dim Ts = Feld(Of ctl_tonsatz)(GetType(md_noten_aufschreiben), "TonsatzControl")
        Dim Aufgabe = Feld(Of md_noten_aufschreiben.Aufgaben_Info)(GetType(md_noten_aufschreiben), "Aufgabe")
        Assert.Equal(1, Ts.Notenschlüssel)
        For i = 1 To 4
            Dim Note = Aufgabe.Noten(i)
            ' The module's own tone name for the task must match the name that Notenname builds
            ' from the same note.
            Assert.Equal(Notenname(Note), md_noten_aufschreiben.Noten_aufschreiben_Get_TonName(i))
            ' Each note is written at its own pitch and octave, and only the fourth gets a wrong
            ' accidental.
            Schreiben(Ts, 1, i, Note.Tonhöhe, Note.Oktave, If(i = 4, Anders(Note.Vorzeichen), Note.Vorzeichen))
        Next
        Assert.Equal("3/4", Überprüfen(Ts))
        Assert.Equal(75.0F, Gespeichert(14))
        ' The written fourth note sits in voice slot 5, apart from slot 4, which holds the given
        ' notes in the other exercises.
        Assert.True(Ts.TaktNoten(1, 4, 5).Belegt)
    End Sub

    <Fact>
    Public Sub Transponierende_Instrumente_Klarinette_nach_Horn_werden_in_die_untere_Zeile_geschrieben()
        Umgebung.Vorbereiten("ina")
        Haupt()
        Starten(Of frm_transponierende_instrumente)(Sub(f)
                                                        f.lst_ausgang.SetItemChecked(1, True)
                                                        f.lst_ziel.SetItemChecked(2, True)
                                                        f.chk_vorzeichen.Checked = False
                                                    End Sub)
        Assert.Equal("Horn in F", Haupt.var_Transponierende_Instrumente.Zielinstrument)
        Dim Ts = Feld(Of ctl_tonsatz)(GetType(md_transponierende_instrumente), "TonsatzControl")
        ' The correct answers start at index 1, so n is Length - 1.
        Dim Ziel = Feld(Of md_harmonie.Ton_Info())(GetType(md_transponierende_instrumente), "Töne_Richtig")
        Dim n As Integer = Ziel.Length - 1
        For i = 1 To n
            ' Klarinette in B klingt eine große Sekunde, Horn in F eine Quinte tiefer als notiert.
            Dim Quelle = Ts.TaktNoten(1, i, 4)
            ' The target must lie 5 semitones above the source, because the clarinet is notated 2
            ' semitones above concert pitch and the horn 7 (see the table in the instrument test).
            Assert.Equal(5, CInt(md_h1.Get_MIDI_Tonhöhe(Ziel(i).Oktave, Ziel(i).TonNr, Ziel(i).Vorzeichen)) - md_h1.Get_MIDI_Tonhöhe(Quelle.Oktave, Quelle.Tonhöhe, Quelle.Vorzeichen))
            ' The answers go into row 3, and only the first one gets a wrong accidental.
            Schreiben(Ts, 3, i, Ziel(i).TonNr, Ziel(i).Oktave, If(i = 1, Anders(Ziel(i).Vorzeichen), Ziel(i).Vorzeichen))
        Next
        Assert.Equal((n - 1) & "/" & n, Überprüfen(Ts))
        Assert.Equal(CSng(Math.Round(100 / n * (n - 1), 1)), Gespeichert(15))
    End Sub

    <Fact>
    Public Sub Transponieren_von_C_Dur_in_eine_leichte_Tonart_wird_in_die_untere_Zeile_geschrieben()
        Umgebung.Vorbereiten("theo")
        Haupt()
        Starten(Of frm_transponieren)(Sub(f)
                                          f.RadioButton1.Checked = True
                                          f.RadioButton3.Checked = True
                                          f.CheckBox1.Checked = True
                                          f.chk_vorzeichen.Checked = False
                                      End Sub)
        Dim Zieltonart As Integer = Haupt.var_Transponieren.Zieltonart
        ' The target key is a signed accidental count between -2 and 2, and it must not be C (0).
        Assert.InRange(Zieltonart, -2, 2)
        Assert.NotEqual(0, Zieltonart)
        Dim Ts = Feld(Of ctl_tonsatz)(GetType(md_transponieren), "TonsatzControl")
        Dim Ziel = Feld(Of md_harmonie.Ton_Info())(GetType(md_transponieren), "Töne_Richtig")
        Dim n As Integer = Ziel.Length - 1
        ' Jede Note rückt um dieselbe Zahl von Stufen und Halbtönen.
        Assert.Single(Enumerable.Range(1, n).Select(Function(i) ((Ts.TaktNoten(1, i, 4).Tonhöhe - Ziel(i).TonNr + 7) Mod 7) & "/" &
            ((CInt(md_h1.Get_MIDI_Tonhöhe(Ts.TaktNoten(1, i, 4).Oktave, Ts.TaktNoten(1, i, 4).Tonhöhe, Ts.TaktNoten(1, i, 4).Vorzeichen)) - md_h1.Get_MIDI_Tonhöhe(0, Ziel(i).TonNr, Ziel(i).Vorzeichen) + 120) Mod 12)).Distinct())
        ' Die Oktave wird hier nicht verglichen: alles in die eingestrichene.
        For i = 1 To n
            ' All notes go into octave 0, and only the last gets a wrong accidental.
            Schreiben(Ts, 3, i, Ziel(i).TonNr, 0, If(i = n, Anders(Ziel(i).Vorzeichen), Ziel(i).Vorzeichen))
        Next
        Assert.Equal((n - 1) & "/" & n, Überprüfen(Ts))
        Assert.Equal(CSng(Math.Round(100 / n * (n - 1), 1)), Gespeichert(17))
        ' Zufällige Ausgangs- und feste Zieltonart (C-Dur): eine gezogene 0 wird neu gezogen. Mit
        ' Vorzeichen von Hand steht das Auswahlfeld auf dem Blatt; jeder Start setzt alle Übungen
        ' des Blatts zurück, und das Feld bleibt für die neue Aufgabe nutzbar.
        For Runde = 1 To 20
            Starten(Of frm_transponieren)(Sub(f)
                                              f.RadioButton2.Checked = True
                                              f.RadioButton4.Checked = True
                                              f.CheckBox1.Checked = True
                                              f.chk_vorzeichen.Checked = True
                                          End Sub)
            Assert.NotEqual(0, Haupt.var_Transponieren.Ausgangstonart)
            Assert.Equal(0, Haupt.var_Transponieren.Zieltonart)
        Next
        Assert.False(Feld(Of ComboBox)(GetType(md_transponieren), "_cbo_vorzeichen").IsDisposed)
    End Sub

    <Fact>
    Public Sub Tonarten_ablesen_laedt_Bild_und_eine_Loesung_aus_der_Auswahlliste()
        Umgebung.Vorbereiten("tara")
        Dim Hf = Haupt()
        ' The three index values of the list start one task for each kind of notation.
        For Each Notentyp In {0, 1, 2}
            ' Clearing the image first means the NotNull check proves that this start loaded a new
            ' one.
            Hf.img_noten.BackgroundImage = Nothing
            Dim Typ As Integer = Notentyp
            Starten(Of frm_tonarten)(Sub(f) f.cbo_anzahl_intervalle.SelectedIndex = Typ)
            ' Every start leaves the main window on task number 16.
            Assert.Equal(16, Hf.Aktuelle_AufgabenNr)
            ' The solution must be one of the choices in the main window's key list, or it could
            ' not be picked.
            Assert.Contains(Hf.var_Tonart.Lösung, Hf.cbo_tonart.Items.Cast(Of String)())
            Assert.NotNull(Hf.img_noten.BackgroundImage)
            Assert.Same(Hf.var_Tonart.Bild, Hf.img_noten.BackgroundImage)
            Assert.True(Hf.btn_tonart_überprüfen.Enabled)
        Next
    End Sub

    Private Function Tonleiter(ByVal Name As String, ByVal Tonart As Integer) As String
        ' The scale's tones are joined with spaces, each named by its step and accidental only.
        Return String.Join(" ", md_harmonie.Skalen_Töne(Name, Tonart).Select(Function(t) md_skalen.Get_Nur_Ton_Name(t.TonNr, t.Vorzeichen)))
    End Function

    <Fact>
    Public Sub Tonleitertoene_in_Dur_Moll_Kirchentonart_und_Sonderleiter()
        Umgebung.Vorbereiten("sina")
        ' The key is a signed accidental count, with sharps positive and flats negative, so 2
        ' gives a scale on d with fis and cis.
        Assert.Equal("d e fis g a h cis d", Tonleiter(md_language.Übersetzen(39), 2))
        Assert.Equal("c d es f g as h c", Tonleiter(md_language.Übersetzen(36), -3))
        Assert.Equal("fis gis a h cis dis eis fis", Tonleiter(md_language.Übersetzen(37), 3))
        Assert.Equal("a h c d e fis g a", Tonleiter(md_language.Übersetzen(24), 1))
        ' With -4 the tones use flats only (as, b, des, es).
        Assert.Equal("g as b c des es f g", Tonleiter(md_language.Übersetzen(29), -4))
        ' With -1 the tones mix b with cis, as the expected string shows.
        Assert.Equal("a b cis d e f g a", Tonleiter(md_language.Übersetzen(210), -1))
    End Sub

    <Fact>
    Public Sub Tonartnamen_sind_verschieden_und_stehen_alle_in_der_Auswahlliste()
        Umgebung.Vorbereiten("klara")
        Dim Tonarten As New frm_tonarten
        ' Both values of g times k from -7 to 7 give 30 names, in the order g, then k; the private
        ' Get_Tonart is called by name.
        Dim Namen = (From g In {0, 1} From k In Enumerable.Range(-7, 15) Select CStr(Umgebung.Aufrufen(Tonarten, "Get_Tonart", g, k))).ToList()
        Assert.Equal(30, Namen.Distinct().Count())
        Assert.Empty(Namen.Except(Umgebung.Hauptfenster.cbo_tonart.Items.Cast(Of String)()))
        ' Index 0 is g = 0 with k = -7, index 7 is k = 0, and index 14 is k = 7; index 15 starts g
        ' = 1 again at k = -7, so 22 and 29 are k = 0 and k = 7.
        Assert.Equal({"Ces-Dur", "C-Dur", "Cis-Dur", "as-Moll", "a-Moll", "ais-Moll"}, {0, 7, 14, 15, 22, 29}.Select(Function(i) Namen(i)))
    End Sub

    <Fact>
    Public Sub Jedes_transponierende_Instrument_wird_um_sein_Intervall_hoeher_notiert()
        Umgebung.Vorbereiten("ines")
        ' These are the semitones that each instrument is notated above concert pitch; Tenorhorn
        ' 14 is an octave plus a whole tone.
        Dim Halbtöne As New Dictionary(Of String, Integer) From {
            {"Klingend in C", 0}, {"Klarinette in B", 2}, {"Horn in F", 7}, {"Trompete in B", 2}, {"Tenorhorn in B", 14},
            {"Oboe d'amore in A", 3}, {"Klarinette in A", 3}, {"Englischhorn in F", 7}, {"Sopran-Saxophon in B", 2},
            {"Alt-Saxophon in Es", 9}, {"Tenor-Saxophon in B", 14}, {"Bariton-Saxophon in Es", 21}}
        Dim Fenster As New frm_transponierende_instrumente
        Dim Liste = Fenster.lst_ausgang.Items.Cast(Of String)().ToList()
        ' Source and target lists must have the same items in the same order.
        Assert.Equal(Liste, Fenster.lst_ziel.Items.Cast(Of String)())
        ' The lists must name exactly the table's instruments, in any order.
        Assert.Equal(Halbtöne.Keys.OrderBy(Function(k) k), Liste.OrderBy(Function(k) k))
        Dim Get_Transponierung = GetType(md_transponierende_instrumente).GetMethod("Get_Transponierung", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        ' With octave left at 0 this is the tone compared as MIDI 60, which is subtracted below.
        Dim c1 As New md_harmonie.Ton_Info With {.TonNr = 1}
        For Each Instrument In Liste
            ' Element 0 is passed to Transponieren_Oktave, and element 1 is added to the resulting
            ' octave.
            Dim Verschiebung = CType(Get_Transponierung.Invoke(Nothing, {Instrument}), Integer())
            Dim Notiert = md_harmonie.Transponieren_Oktave(c1, Verschiebung(0))
            Notiert.Oktave += Verschiebung(1)
            Assert.True(Halbtöne(Instrument) = md_h1.Get_MIDI_Tonhöhe(Notiert.Oktave, Notiert.TonNr, Notiert.Vorzeichen) - 60, Instrument)
        Next
    End Sub

    <Fact>
    Public Sub Kadenz_bleibt_bei_leicht_in_zwei_Vorzeichen_und_jeder_Akkord_ist_schreibbar()
        Umgebung.Vorbereiten("karl")
        Dim Hf = Haupt()
        ' Each preparation draws at random, so every combination of the settings is repeated
        ' twelve times.
        For Durchgang = 1 To 12
            For Each Geschlecht In {0, 1}
                For Each Umfang In {0, 1}
                    For Each Maximum In {2, 7}
                        Hf.var_Kadenz.Geschlecht = Geschlecht
                        Hf.var_Kadenz.Umfang = Umfang
                        Hf.var_Kadenz.VZ_Maximum = Maximum
                        md_kadenzen.Kadenz_Vorbereiten()
                        Dim Tonart = Feld(Of Integer)(GetType(md_kadenzen), "Tonart")
                        ' Minor or Umfang 1 caps the sharp side at four, so Maximum 7 with
                        ' Geschlecht 1 allows -7 to 4, while major with Umfang 0 allows -7 to 7.
                        Assert.InRange(Tonart, -Maximum, If(Geschlecht = 1 Or Umfang = 1, Math.Min(Maximum, 4), Maximum))
                        Dim Aufgaben = Feld(Of md_kadenzen.Aufgaben_Info())(GetType(md_kadenzen), "Aufgaben")
                        ' Every chord needs at least three tones, and each must have a step above
                        ' 0.
                        Assert.All(Aufgaben.Skip(1), Sub(a) Assert.True(a.Töne.Length >= 3 And a.Töne.All(Function(t) t.TonNr > 0), a.Funktionsbezeichnung & " in " & Tonart))
                        ' Each preparation is switched off before the next one starts.
                        md_kadenzen.Kadenzen_Deaktivieren()
                    Next
                Next
            Next
        Next
    End Sub
End Class
