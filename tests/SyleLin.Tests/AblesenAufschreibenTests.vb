''' <summary>
''' Written exercises on ctl_tonsatz, jobs 11 to 16: Funktionen, Intervalle and Akkorde ablesen and
''' aufschreiben, each from its settings form's Starten through the check item of the note sheet to
''' the result in frm_einzelstatistik; then the harmony and interval rules those checks rest on.
''' </summary>
Public Class AblesenAufschreibenTests

    <Fact>
    Public Sub Funktionen_ablesen_zählt_Funktion_und_Basston_und_nimmt_Tg_für_Dp()
        Umgebung.Vorbereiten()
        Dim Aufgaben As Object = Nothing
        ' Twelve chords at the hardest level in major; started again until a Tg or Dp is asked.
        For Versuch As Integer = 1 To 20
            Dim Einstellungen As New frm_funktionen_ablesen
            Einstellungen.Show()
            Einstellungen.cbo_anzahl_intervalle.SelectedItem = "12"
            Einstellungen.rdb_dur.Checked = True
            Einstellungen.rdb_3.Checked = True
            Einstellungen.rdb_fb2.Checked = True
            Umgebung.Aufrufen(Einstellungen, "btn_starten_Click", Einstellungen, EventArgs.Empty)
            Aufgaben = Umgebung.Feld(GetType(md_funktionen_ablesen), "Aufgaben")
            If Funktionen_Von(Aufgaben).Any(Function(f) f = "Tg" Or f = "Dp") Then Exit For
        Next
        Assert.True(Funktionen_Von(Aufgaben).Any(Function(f) f = "Tg" Or f = "Dp"))
        Dim cbo_funktion() As ComboBox = Umgebung.Feld(GetType(md_funktionen_ablesen), "cbo_funktion")
        Dim cbo_bass() As ComboBox = Umgebung.Feld(GetType(md_funktionen_ablesen), "cbo_bass")
        Assert.Contains(cbo_funktion(1), Umgebung.Hauptfenster.pnl_fkt_ablesen_eingabe.Controls.Cast(Of Control)())

        ' D7 and Dp7 may stand on their seventh (SLIPS 9).
        Assert.Equal({"1", "3", "5", "6", "7"}, cbo_bass(1).Items.Cast(Of String)().ToArray())
        For i As Integer = 1 To 12
            Dim Funktion As String = Aufgaben(i).Funktion.Funktion
            ' Tg and Dp are the same chord, so each is taken for the other (SLIPS 5).
            cbo_funktion(i).SelectedItem = If(Funktion = "Tg", "Dp", If(Funktion = "Dp", "Tg", Funktion))
            cbo_bass(i).SelectedItem = CStr(Aufgaben(i).Funktion.Basston)
        Next
        cbo_bass(12).SelectedItem = cbo_bass(12).Items.Cast(Of String)().First(Function(b) b <> CStr(Aufgaben(12).Funktion.Basston))

        Assert.Equal({23, 24}, Überprüfen(GetType(md_funktionen_ablesen)))
        Assert.Equal(95.8, Letztes_Ergebnis(5), 1)
    End Sub

    <Fact>
    Public Sub Funktionen_aufschreiben_mit_der_Maus_zählt_nur_Akkorde_mit_richtigem_Bass()
        Umgebung.Vorbereiten()
        Dim Einstellungen As New frm_funktionen_aufschreiben
        Einstellungen.Show()
        Einstellungen.cbo_anzahl_intervalle.SelectedItem = "4"
        Einstellungen.rdb_dur.Checked = True
        Einstellungen.rdb_1.Checked = True
        Umgebung.Aufrufen(Einstellungen, "btn_starten_Click", Einstellungen, EventArgs.Empty)

        Dim Aufgaben As Object = Umgebung.Feld(GetType(md_funktionen_aufschreiben), "Aufgaben")
        Dim Tonsatz As ctl_tonsatz = Geladenes_Tonsatzcontrol(GetType(md_funktionen_aufschreiben))
        For i As Integer = 1 To 4
            Dim Basston As md_harmonie.Ton_Info = Bass_Ton(Aufgaben(i))
            Dim Obere() As md_harmonie.Ton_Info = CType(Aufgaben(i).Ton, md_harmonie.Ton_Info()).Where(Function(t) t.Besonderheit <> Basston.Besonderheit).ToArray()
            If i = 4 Then
                ' The last chord has all its tones, but an upper one stands in the bass.
                Note_Setzen(Tonsatz, 4, i, 1, Basston, 0, 4)
                Basston = Obere(0)
            End If
            Note_Setzen(Tonsatz, 4, i, 3, Basston, -1, 1)
            Note_Setzen(Tonsatz, 4, i, 1, Obere(0), 0, 1)
            Note_Setzen(Tonsatz, 4, i, 1, Obere(1), 0, 2)
        Next
        Assert.Equal(Bass_Ton(Aufgaben(1)).TonNr, Tonsatz.TaktNoten(3, 1, 1).Tonhöhe)
        Assert.Equal(-1, Tonsatz.TaktNoten(3, 1, 1).Oktave)

        Assert.Equal({3, 4}, Überprüfen(GetType(md_funktionen_aufschreiben)))
        Assert.Equal(75, Letztes_Ergebnis(6), 1)
    End Sub

    <Fact>
    Public Sub Intervalle_ablesen_zählt_Art_und_Intervall_getrennt()
        Umgebung.Vorbereiten()
        Dim Einstellungen As New frm_int_ablesen
        Einstellungen.Show()
        Einstellungen.cbo_anzahl_intervalle.SelectedItem = "4"
        Einstellungen.RadioButton1.Checked = True
        Umgebung.Aufrufen(Einstellungen, "btn_alle_auswählen_Click", Einstellungen, EventArgs.Empty)
        Umgebung.Aufrufen(Einstellungen, "btn_starten_Click", Einstellungen, EventArgs.Empty)

        Dim Aufgaben As Object = Umgebung.Feld(GetType(md_int_ablesen), "Aufgaben")
        Dim cbo_intervall() As ComboBox = Umgebung.Feld(GetType(md_int_ablesen), "cbo_intervall")
        Dim cbo_intervall2() As ComboBox = Umgebung.Feld(GetType(md_int_ablesen), "cbo_intervall2")
        Assert.Contains(cbo_intervall2(1), Umgebung.Hauptfenster.pnl_int_ablesen_eingabe.Controls.Cast(Of Control)())
        For x As Integer = 1 To 4
            Dim Teile() As String = CStr(Aufgaben(x).Lösung_Bezeichnung).Split(" "c)
            Wählen(cbo_intervall2(x), Teile(0))
            Wählen(cbo_intervall(x), Teile(1))
        Next
        cbo_intervall(4).SelectedIndex = (cbo_intervall(4).SelectedIndex + 1) Mod cbo_intervall(4).Items.Count

        Assert.Equal({7, 8}, Überprüfen(GetType(md_int_ablesen)))
        Assert.Equal(87.5, Letztes_Ergebnis(7), 1)
    End Sub

    <Fact>
    Public Sub Intervalle_aufschreiben_mit_der_Maus_verlangt_Ton_Vorzeichen_und_Oktave()
        Umgebung.Vorbereiten()
        Dim Einstellungen As New frm_int_aufschreiben
        Einstellungen.Show()
        Einstellungen.cbo_anzahl_intervalle.SelectedItem = "4"
        Einstellungen.rdb_reine_intervalle.Checked = True
        Umgebung.Aufrufen(Einstellungen, "btn_alle_auswählen_Click", Einstellungen, EventArgs.Empty)
        Umgebung.Aufrufen(Einstellungen, "btn_starten_Click", Einstellungen, EventArgs.Empty)

        Dim Aufgaben As Object = Umgebung.Feld(GetType(md_int_aufschreiben), "Aufgaben")
        Dim Tonsatz As ctl_tonsatz = Geladenes_Tonsatzcontrol(GetType(md_int_aufschreiben))
        For i As Integer = 1 To 4
            Dim Ton As md_harmonie.Ton_Info = Aufgaben(i).Note_2
            ' The last answer is written an octave too high.
            Note_Setzen(Tonsatz, 8, 2 * i, 1, Ton, Ton.Oktave + If(i = 4, 1, 0), 4)
        Next
        ' Odd positions hold the given notes and take no entry.
        Dim Gegeben As md_harmonie.Ton_Info = Aufgaben(1).Note_1
        Note_Setzen(Tonsatz, 8, 1, 1, New md_harmonie.Ton_Info With {.TonNr = Gegeben.TonNr Mod 7 + 1}, 0, 4)
        Assert.Equal(Gegeben.TonNr, Tonsatz.TaktNoten(1, 1, 4).Tonhöhe)

        Assert.Equal({3, 4}, Überprüfen(GetType(md_int_aufschreiben)))
        Assert.Equal(75, Letztes_Ergebnis(8), 1)
    End Sub

    <Fact>
    Public Sub Akkorde_ablesen_prüft_die_Namen_und_zeigt_die_Anweisung_im_eigenen_Feld()
        Umgebung.Vorbereiten()
        Dim Einstellungen As New frm_akkorde_ablesen
        Einstellungen.Show()
        Einstellungen.cbo_anzahl_intervalle.SelectedItem = "4"
        Einstellungen.lst_akkorde.SetItemChecked(0, True)  ' dur
        Einstellungen.lst_akkorde.SetItemChecked(1, True)  ' m
        Einstellungen.RadioButton5.Checked = True
        Umgebung.Aufrufen(Einstellungen, "btn_starten_Click", Einstellungen, EventArgs.Empty)

        ' The instruction goes to this exercise's own panel (SLIPS 14).
        Dim Anweisung = Function(p As Panel) p.Controls.OfType(Of Label)().Any(Function(l) l.Text = md_language.Übersetzen(236))
        Assert.True(Anweisung(Umgebung.Hauptfenster.pnl_akk_ablesen_eingabe))
        Assert.False(Anweisung(Umgebung.Hauptfenster.pnl_akk_aufschreiben_eingabe))

        Dim Aufgaben As Object = Umgebung.Feld(GetType(md_akk_ablesen), "Aufgaben")
        Dim txt_akkorde() As TextBox = Umgebung.Feld(GetType(md_akk_ablesen), "txt_akkorde")
        ' Case and spaces around the name do not matter.
        For x As Integer = 1 To 4
            txt_akkorde(x).Text = " " & LCase(Aufgaben(x).Akkord_Bezeichnung) & " "
        Next
        ' Major and minor swapped: a chord the check works out from the name, with another third.
        Dim Name As String = Aufgaben(4).Akkord_Bezeichnung
        txt_akkorde(4).Text = If(Name.EndsWith("m"), Name.TrimEnd("m"c), Name & "m")

        Assert.Equal({3, 4}, Überprüfen(GetType(md_akk_ablesen)))
        Assert.Equal(75, Letztes_Ergebnis(9), 1)
    End Sub

    <Fact>
    Public Sub Akkorde_aufschreiben_mit_der_Maus_verlangt_alle_Akkordtöne()
        Umgebung.Vorbereiten()
        Dim Einstellungen As New frm_akk_aufschreiben
        Einstellungen.Show()
        Einstellungen.cbo_anzahl_intervalle.SelectedItem = "4"
        Einstellungen.lst_akkorde.SetItemChecked(0, True)  ' dur
        Einstellungen.lst_akkorde.SetItemChecked(1, True)  ' m
        Umgebung.Aufrufen(Einstellungen, "btn_starten_Click", Einstellungen, EventArgs.Empty)

        Dim Aufgaben As Object = Umgebung.Feld(GetType(md_akk_aufschreiben), "Aufgaben")
        Dim Tonsatz As ctl_tonsatz = Geladenes_Tonsatzcontrol(GetType(md_akk_aufschreiben))
        For a As Integer = 1 To 4
            Dim Akkord() As md_harmonie.Ton_Info = Aufgaben(a).Akkord_Töne
            ' The last chord doubles its root and leaves out its fifth.
            For Stimme As Integer = 1 To 3
                Note_Setzen(Tonsatz, 4, a, 1, Akkord(If(a = 4 And Stimme = 3, 0, Stimme - 1)), 0, Stimme)
            Next
        Next

        Assert.Equal({3, 4}, Überprüfen(GetType(md_akk_aufschreiben)))
        Assert.Equal(75, Letztes_Ergebnis(10), 1)
    End Sub

    <Fact>
    Public Sub Funktionen_in_Moll_werden_in_jeder_gezogenen_Tonart_ganz_gesetzt()
        ' The hardest minor level offers DD, which in key 4 (C# minor) would need an F##; both
        ' exercises must draw such a chord again rather than ask it as one empty tone.
        Umgebung.Vorbereiten()
        Umgebung.Hauptfenster.var_Fkt_Ablesen = New frm_main.Funktionen_Einstellungen With {.Anzahl = 12, .Tongeschlecht = 1, .Schwierigkeit = 2}
        Umgebung.Hauptfenster.var_Fkt_Aufschreiben = New frm_main.Funktionen_Einstellungen With {.Anzahl = 12, .Tongeschlecht = 1, .Schwierigkeit = 2}
        Dim Übungen = {New With {.Modul = GetType(md_funktionen_ablesen), .Starten = New Action(AddressOf md_funktionen_ablesen.fkt_ablesen_vorbereiten), .Beenden = New Action(AddressOf md_funktionen_ablesen.fkt_ablesen_zurücksetzen)},
                       New With {.Modul = GetType(md_funktionen_aufschreiben), .Starten = New Action(AddressOf md_funktionen_aufschreiben.fkt_aufschreiben_vorbereiten), .Beenden = New Action(AddressOf md_funktionen_aufschreiben.fkt_aufschreiben_zurücksetzen)}}
        For Each Übung In Übungen
            Dim In_Cis_Moll As Integer = 0
            For Versuch As Integer = 1 To 1000
                Übung.Starten.Invoke()
                If Umgebung.Feld(Übung.Modul, "Tonart") = 4 Then In_Cis_Moll += 1
                Dim Aufgaben As Array = Umgebung.Feld(Übung.Modul, "Aufgaben")
                For i As Integer = 1 To 12
                    Assert.True(Aufgaben(i).Ton.Length >= 3, Aufgaben(i).Funktion.Funktion & " in key " & Umgebung.Feld(Übung.Modul, "Tonart"))
                Next
                Übung.Beenden.Invoke()
                If In_Cis_Moll = 5 Then Exit For
            Next
            Assert.Equal(5, In_Cis_Moll)
        Next
    End Sub

    <Fact>
    Public Sub Funktionstöne_in_Dur_und_Moll()
        ' C major (key 0).
        Assert.Equal("C E G", Töne(md_harmonie.Funktions_Töne("T", "", 0, False)))
        Assert.Equal("F A C", Töne(md_harmonie.Funktions_Töne("S", "", 0, False)))
        Assert.Equal("G B D", Töne(md_harmonie.Funktions_Töne("D", "", 0, False)))
        Assert.Equal("G B D F", Töne(md_harmonie.Funktions_Töne("D7", "", 0, False)))
        Assert.Equal("G B D F", Töne(md_harmonie.Funktions_Töne("D", "7", 0, False)))
        Assert.Equal("D F# A", Töne(md_harmonie.Funktions_Töne("DD", "", 0, False)))
        Assert.Equal("A C E", Töne(md_harmonie.Funktions_Töne("Tp", "", 0, False)))
        ' Dp7 is E-G-B-D with no raised third (SLIPS 7); Tg is the Dp chord, not Tp (SLIPS 5).
        Assert.Equal("E G B D", Töne(md_harmonie.Funktions_Töne("Dp7", "", 0, False)))
        Assert.Equal("E G B D", Töne(md_harmonie.Funktions_Töne("Dp", "7", 0, False)))
        Assert.Equal("E G B", Töne(md_harmonie.Funktions_Töne("Tg", "", 0, False)))
        Assert.Equal("E G B", Töne(md_harmonie.Funktions_Töne("Dp", "", 0, False)))
        ' The bass figures are the chord-tone roles.
        Assert.Equal({1, 3, 5, 7}, md_harmonie.Funktions_Töne("D7", "", 0, False).Select(Function(t) t.Besonderheit).ToArray())
        ' A minor (key 0) and E minor (key 1, one sharp).
        Assert.Equal("A C E", Töne(md_harmonie.Funktions_Töne("t", "", 0, True)))
        Assert.Equal("D F A", Töne(md_harmonie.Funktions_Töne("s", "", 0, True)))
        Assert.Equal("E G# B", Töne(md_harmonie.Funktions_Töne("D", "", 0, True)))
        Assert.Equal("B D# F#", Töne(md_harmonie.Funktions_Töne("D", "", 1, True)))
        Assert.Equal("D F Bb", Töne(md_harmonie.Funktions_Töne("s", "n", 0, True)))
        ' Minor D with 4 keeps its fifth as 5, like the major entry (SLIPS 6).
        Assert.Equal({1, 4, 5}, md_harmonie.Funktions_Töne("D", "4", 0, True).Select(Function(t) t.Besonderheit).ToArray())
        Assert.Equal({1, 4, 5}, md_harmonie.Funktions_Töne("D", "4", 0, False).Select(Function(t) t.Besonderheit).ToArray())
        ' Transposed major: D of F major (key -1).
        Assert.Equal("C E G", Töne(md_harmonie.Funktions_Töne("D", "", -1, False)))
    End Sub

    <Fact>
    Public Sub Akkordtöne_und_Akkordnamen()
        Assert.Equal("C Eb G", Töne(md_harmonie.Akkord_Töne("m", 0)))
        Assert.Equal("C E G Bb", Töne(md_harmonie.Akkord_Töne("7", 0)))
        Assert.Equal("Eb G Bb", Töne(md_harmonie.Akkord_Töne("", md_akk_ablesen.Get_Tonart_Of_Ton("Eb"))))
        Assert.Equal("F# A C#", Töne(md_harmonie.Akkord_Töne("m", md_akk_ablesen.Get_Tonart_Of_Ton("F#"))))
        Assert.Equal("Bb", md_akk_ablesen.Get_Ton_Bezeichnung(7, 2))
        ' Another notation of the same tones counts: Am7 is C6, in any order; Am is not.
        Dim C6() As md_harmonie.Ton_Info = md_harmonie.Akkord_Töne("6", 0)
        Assert.True(md_akk_ablesen.Akkord_Gleichheit(C6, md_harmonie.Akkord_Töne("m7", md_akk_ablesen.Get_Tonart_Of_Ton("a"))))
        Assert.False(md_akk_ablesen.Akkord_Gleichheit(C6, md_harmonie.Akkord_Töne("m", md_akk_ablesen.Get_Tonart_Of_Ton("a"))))
    End Sub

    <Fact>
    Public Sub Intervalltöne_und_Intervallnamen_auf_Deutsch_und_Englisch()
        ' Semitones between the notes are what names an interval: c'-es' 3, cis'-es' 2, c'-fis' 6,
        ' e'-c'' 8, c'-d'' 14.
        Dim Halbtöne = Function(o1 As Integer, t1 As Integer, v1 As Integer, o2 As Integer, t2 As Integer, v2 As Integer) CInt(md_h1.Get_MIDI_Tonhöhe(o2, t2, v2)) - CInt(md_h1.Get_MIDI_Tonhöhe(o1, t1, v1))
        Assert.Equal(3, Halbtöne(0, 1, 0, 0, 3, 2))
        Assert.Equal(2, Halbtöne(0, 1, 1, 0, 3, 2))
        Assert.Equal(6, Halbtöne(0, 1, 0, 0, 4, 1))
        Assert.Equal(8, Halbtöne(0, 3, 0, 1, 1, 0))
        Assert.Equal(14, Halbtöne(0, 1, 0, 1, 2, 0))
        Try
            For Each Sprache As Integer In {0, 1}
                md_language.SpracheÄndern(Sprache)
                ' The boxes of Intervalle ablesen: interval 349-358, quality 362, 359-361, 363.
                Dim Intervalle = Enumerable.Range(349, 10).Select(Function(n) md_language.Übersetzen(n).ToLower()).ToList()
                Dim Arten = {362, 359, 360, 361, 363}.Select(Function(n) md_language.Übersetzen(n).ToLower()).ToList()
                ' Every name of Art 1 and 2 splits into an offered quality and interval (SLIPS 4),
                ' and Art 1 leaves out exactly the diminished and augmented ones.
                For n As Integer = 369 To 404
                    Dim Teile() As String = md_language.Übersetzen(n).ToLower().Split(" "c)
                    Assert.Equal(2, Teile.Length)
                    Assert.Contains(Teile(0), Arten)
                    Assert.Contains(Teile(1), Intervalle)
                    Dim Art_1 As Boolean = InStr(md_language.Übersetzen(n), md_language.Übersetzen(405)) = 0 And InStr(md_language.Übersetzen(n), md_language.Übersetzen(406)) = 0
                    Assert.Equal(Art_1, Arten.IndexOf(Teile(0)) >= 1 And Arten.IndexOf(Teile(0)) <= 3)
                Next
            Next
        Finally
            md_language.SpracheÄndern(0)
        End Try
    End Sub

#Region "Hilfen"
    ''' <summary>Runs the check item of the exercise's note sheet; returns reached and total points.</summary>
    Private Shared Function Überprüfen(ByVal Modul As Type) As Integer()
        Dim Tonsatz As ctl_tonsatz = Umgebung.Feld(Modul, "TonsatzControl")
        Assert.Contains(Tonsatz, Umgebung.Hauptfenster.Controls.Cast(Of Control)())
        Dim Punkte() As Integer = Nothing
        Umgebung.Mit_Dialogen(Sub() Umgebung.Aufrufen(Tonsatz, "ToolStripMenuItem1_Click", Tonsatz, EventArgs.Empty),
                              Sub(f)
                                  Dim Statistik = TryCast(f, frm_einzelstatistik)
                                  If Statistik IsNot Nothing Then Punkte = {Statistik.Erreichte_Punkte, Statistik.Gesamtpunkte}
                              End Sub)
        Return Punkte
    End Function

    Private Shared Function Letztes_Ergebnis(ByVal Typ As Integer) As Single
        Return md_xml.Get_Ergebnisse_History(Typ).Last().Prozentsatz
    End Function

    ''' <summary>The exercise's ctl_tonsatz, after its Load as on screen.</summary>
    Private Shared Function Geladenes_Tonsatzcontrol(ByVal Modul As Type) As ctl_tonsatz
        Dim Tonsatz As ctl_tonsatz = Umgebung.Feld(Modul, "TonsatzControl")
        If Not Tonsatz.Created Then Umgebung.Aufrufen(Tonsatz, "OnLoad", EventArgs.Empty)
        Return Tonsatz
    End Function

    ''' <summary>
    ''' Writes a note by mouse: accidental and voice from the tool strip, then a click at the
    ''' position and staff step (row 1 treble clef, row 3 bass clef).
    ''' </summary>
    Private Shared Sub Note_Setzen(ByVal Tonsatz As ctl_tonsatz, ByVal Anzahl_Noten As Integer, ByVal Stelle As Integer, ByVal Zeile As Integer, ByVal Ton As md_harmonie.Ton_Info, ByVal Oktave As Integer, ByVal Stimme As Integer)
        If Ton.Vorzeichen = 1 Then Umgebung.Aufrufen(Tonsatz, "btn_kreuz_Click", Tonsatz, EventArgs.Empty)
        If Ton.Vorzeichen = 2 Then Umgebung.Aufrufen(Tonsatz, "btn_b_Click", Tonsatz, EventArgs.Empty)
        Umgebung.Aufrufen(Tonsatz, "btn_stimme_" & Stimme & "_Click", Tonsatz, EventArgs.Empty)
        Dim Z As Integer = (7 - Ton.TonNr) - 7 * Oktave
        Dim x As Integer = CInt(125 + 660 * (Stelle - 0.5) / Anzahl_Noten)
        Dim y As Integer = If(Zeile = 1, 75 + 20 + 5 * Z, 190 + 20 + 5 * (Z - 12))
        Umgebung.Aufrufen(Tonsatz, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Private Shared Function Bass_Ton(ByVal Aufgabe As Object) As md_harmonie.Ton_Info
        Dim Bass As Integer = If(Aufgabe.Funktion.Basston = "", 1, CInt(Aufgabe.Funktion.Basston))
        Return CType(Aufgabe.Ton, md_harmonie.Ton_Info()).First(Function(t) t.Besonderheit = Bass)
    End Function

    Private Shared Function Funktionen_Von(ByVal Aufgaben As Object) As IEnumerable(Of String)
        Return CType(Aufgaben, Array).Cast(Of Object)().Skip(1).Select(Function(a) CStr(a.Funktion.Funktion))
    End Function

    Private Shared Sub Wählen(ByVal Box As ComboBox, ByVal Text As String)
        Box.SelectedItem = Box.Items.Cast(Of String)().First(Function(s) s.ToLower() = Text.ToLower())
    End Sub

    ''' <summary>Note names with # and b, e.g. "E G# B".</summary>
    Private Shared Function Töne(ByVal Liste() As md_harmonie.Ton_Info) As String
        Return String.Join(" ", Liste.Select(Function(t) "CDEFGAB".Substring(t.TonNr - 1, 1) & {"", "#", "b"}(t.Vorzeichen)))
    End Function
#End Region
End Class
