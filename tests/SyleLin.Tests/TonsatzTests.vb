Imports System.IO

''' <summary>
''' Vierstimmiger Satz (Tonsatz lösen, Tonsatz entwerfen, eigene Dateien) und Generalbass, durch
''' frm_main, frm_tonsatz, frm_tonsatzeditor, ctl_tonsatz, md_tonsatz und md_generalbass.
''' </summary>
Public Class TonsatzTests
    ''' <summary>
    ''' Drives the whole practice path through private handlers: choose a task, check it, solve it,
    ''' break it, play it, then load a hand-written two-chord file. Each Prüfen call recomputes
    ''' ts_fehlerliste, so every assertion on errors must follow its own Prüfen.
    ''' </summary>
    <Fact>
    Public Sub Tonsatz_lösen_besteht_die_eigene_Prüfung_und_Oktavparallelen_werden_gemeldet()
        ' Vorbereiten returns a fresh temporary folder ending in "/", so file names are simply
        ' appended to it, as is done for td.mslts below.
        Dim Ordner = Umgebung.Vorbereiten("tina")
        Dim Haupt = Umgebung.Hauptfenster
        Haupt.Show()
        ' Menü -> frm_tonsatz, Schwierigkeit "2" -> ts_laden mit 2_3_
        Umgebung.Mit_Dialogen(Sub() Umgebung.Aufrufen(Haupt, "ÜbenToolStripMenuItem_Click", Haupt, EventArgs.Empty),
                              Sub(f)
                                  ' Mit_Dialogen passes every modal form it finds here, so
                                  ' anything other than frm_tonsatz is skipped and only closed.
                                  Dim Auswahl = TryCast(f, frm_tonsatz)
                                  If Auswahl Is Nothing Then Exit Sub
                                  ' With chk_öffnen cleared, btn_starten draws a task by
                                  ' difficulty instead of opening the file named in lbl_datei,
                                  ' which is the other branch, taken in the editor test.
                                  Auswahl.chk_öffnen.Checked = False
                                  Auswahl.cbo_schwierigkeit.SelectedIndex = 1
                                  Umgebung.Aufrufen(Auswahl, "btn_starten_Click", Auswahl, EventArgs.Empty)
                              End Sub)
        ' Index 1 is the second difficulty entry; it gives grade 3, and the drawn task name
        ' recorded for the user starts with "2_3_".
        Assert.Equal(3, Haupt.var_Tonsatz.Schwierigkeitsgrad)
        Assert.StartsWith("2_3_", Letzte_Aufgabe("tina"))
        Assert.True(Haupt.pnl_ts_header.Visible)
        Dim Ts = Tonsatz()
        Assert.True(Haupt.Controls.Contains(Ts))
        ' Funktionen keeps index 0 unused, so positions run from 1 to Length - 1, which is the
        ' range the loop below checks.
        Dim Anzahl = Ts.Funktionen.Length - 1

        ' Ungelöst fehlen Bass, Tenor und Alt.
        Prüfen(Ts)
        ' Position 1 must already be flagged, because an unsolved task has empty bass, tenor and
        ' alto.
        Assert.True(Ts.ts_fehlerliste(1).Fehler)
        Assert.Contains(Übersetzen(474), Meldungen(Ts, 1))

        ' Lösen (ts_lösen) füllt die Stimmen so, dass die Prüfung nichts findet.
        Umgebung.Aufrufen(Ts, "ToolStripMenuItem2_Click", Ts, EventArgs.Empty)
        Prüfen(Ts)
        For i = 1 To Anzahl
            ' TaktNoten is indexed as (row, position, voice): row 3 voice 1 is the bass, row 1
            ' voices 1 and 2 are tenor and alto, matching the tables in Setzen.
            Assert.True(Ts.TaktNoten(3, i, 1).Belegt And Ts.TaktNoten(1, i, 1).Belegt And Ts.TaktNoten(1, i, 2).Belegt)
            ' The failure text carries the position and its messages, so a broken rule shows up
            ' directly in the test output.
            Assert.False(Ts.ts_fehlerliste(i).Fehler, i & ": " & Meldungen(Ts, i))
        Next

        ' Der Alt verdoppelt in den ersten zwei Akkorden den Bass eine Oktave höher: Oktavparallele.
        For i = 1 To 2
            ' The alto takes the bass note and is raised one octave, so bass and alto move in
            ' octaves from chord 1 to chord 2.
            Ts.TaktNoten(1, i, 2) = Ts.TaktNoten(3, i, 1)
            Ts.TaktNoten(1, i, 2).Oktave += 1
        Next
        Prüfen(Ts)
        Assert.True(Ts.ts_fehlerliste(1).Fehler)
        Assert.Contains(Übersetzen(468), Meldungen(Ts, 1))
        ' The alto note of the second chord is the one coloured red.
        Assert.Equal(Brushes.Red, Ts.TaktNoten(1, 2, 2).Farbe)

        ' Abspielen baut die Sequenz und gibt sie dem (stummen) MidiPlayer.
        Umgebung.Aufrufen(Ts, "ToolStripButton1_Click", Ts, EventArgs.Empty)

        ' T (Sopran g') -> D (Sopran d'): auch zwischen Akkord 1 und 2 ohne Parallelen; der Bass
        ' nimmt die erste Länge von "1/2/2/2", die Oberstimmen die ihre.
        Dim Datei = Ordner & "td.mslts"
        ' Note lines read Oktave, Tonhöhe, Vorzeichen, Dauer, position, voice (compare the Note
        ' assertions in the editor test). "1/2/2/2" in the Dauer field of the first note is split
        ' among the voices.
        File.WriteAllLines(Datei, {"44", "0", "0", "2", "2", "<noten>", "0,5,0,1/2/2/2,1,4", "0,2,0,2,2,4", "<ende_noten>", ",T,", ",D,"})
        Haupt.var_Tonsatz.Datei = Datei
        ' Panel locations are restored before ts_laden, which reads the file named in
        ' var_Tonsatz.Datei on the previous line.
        md_main.Restore_Panel_Locations()
        md_tonsatz.ts_laden()
        ' The control is read again from md_tonsatz so that the following calls act on what
        ' ts_laden left there, not on the earlier instance.
        Ts = Tonsatz()
        Umgebung.Aufrufen(Ts, "ToolStripMenuItem2_Click", Ts, EventArgs.Empty)
        ' Worked example: from "1/2/2/2" the bass gets 1, while tenor and alto get 2 each.
        Assert.Equal({1, 2, 2}, {Ts.TaktNoten(3, 1, 1).Dauer, Ts.TaktNoten(1, 1, 1).Dauer, Ts.TaktNoten(1, 1, 2).Dauer})
        Prüfen(Ts)
        Assert.DoesNotContain(Übersetzen(468), Meldungen(Ts, 1))
        Assert.DoesNotContain(Übersetzen(469), Meldungen(Ts, 1))
        Haupt.Hide()
    End Sub

    <Fact>
    Public Sub Tonsatzeditor_startet_den_Editiermodus_und_eigene_Datei_wird_über_frm_tonsatz_geladen()
        Dim Ordner = Umgebung.Vorbereiten("emil")
        Dim Haupt = Umgebung.Hauptfenster
        Haupt.Show()
        ' Menü -> frm_tonsatzeditor: Dur, 3/4, ein b
        Dim Editor As frm_tonsatzeditor = Nothing
        Umgebung.Mit_Dialogen(Sub() Umgebung.Aufrufen(Haupt, "EigeneAufgabeErstellenToolStripMenuItem_Click", Haupt, EventArgs.Empty),
                              Sub(f)
                                  Editor = TryCast(f, frm_tonsatzeditor)
                                  If Editor Is Nothing Then Exit Sub
                                  Editor.cbo_geschlecht.SelectedIndex = 0
                                  Editor.cbo_taktart.SelectedItem = "34"
                                  Editor.cbo_vorzeichen.SelectedItem = "1b"
                                  Umgebung.Aufrufen(Editor, "Button1_Click", Editor, EventArgs.Empty)
                              End Sub)
        ' The editor keeps its sheet in a private field, which is read through reflection.
        Dim Ed As ctl_tonsatz = Umgebung.Feld(Editor, "TonsatzControl")
        Assert.True(Haupt.Controls.Contains(Ed))
        Assert.True(Ed.str_editmodus.Visible)
        Assert.Equal("34", Ed.Taktart)
        Assert.Equal(Übersetzen(284), Ed.Get_Tonart())
        ' Its boxes have their designed widths; a count and bar lines typed there take effect.
        Assert.Equal({25, 100}, {Ed.txt_anzahl_noten.TextBox.Width, Ed.txt_taktstriche.TextBox.Width})
        Ed.txt_anzahl_noten.Text = "6"
        Umgebung.Aufrufen(Ed, "btn_anzahl_noten_ok_Click", Ed, EventArgs.Empty)
        Ed.txt_taktstriche.Text = "2,4"
        Umgebung.Aufrufen(Ed, "txt_taktstriche_ok_Click", Ed, EventArgs.Empty)
        Assert.Equal(6, CInt(Umgebung.Feld(Ed, "Anzahl_Noten")))
        ' Taktstrich is indexed by position with index 0 unused, so 6 notes give 7 entries; "2,4"
        ' sets entries 2 and 4 to True.
        Assert.Equal({False, False, True, False, True, False, False}, DirectCast(Umgebung.Feld(Ed, "Taktstrich"), Boolean()))

        ' Eine Datei in der Form, die btn_speichern schreibt (nur Stimme 4; eine nie belegte
        ' Stelle mit Dauer 0; Zusätze mit "/"), dazu "-1" als "kein Basston".
        Dim Datei = Ordner & "eigen.mslts"
        ' The file holds only voice 4; the third note line has Dauer 0, and the two trailing
        ' function lines use "/" between their Zusätze.
        File.WriteAllLines(Datei, {"34", "-1", "0", "3", "2", "<noten>", "1,1,0,4,1,4", "0,7,0,4,2,4", "0,0,0,0,3,4", "<ende_noten>",
                                   ",T,", "3,D,7/9", "-1,T,4-/3"})
        ' frm_tonsatz "Eigenen Tonsatz öffnen" lädt sie als Aufgabe.
        Umgebung.Mit_Dialogen(Sub() Umgebung.Aufrufen(Haupt, "ÜbenToolStripMenuItem_Click", Haupt, EventArgs.Empty),
                              Sub(f)
                                  Dim Auswahl = TryCast(f, frm_tonsatz)
                                  If Auswahl Is Nothing Then Exit Sub
                                  Auswahl.lbl_datei.Text = Datei
                                  Auswahl.chk_öffnen.Checked = True
                                  Umgebung.Aufrufen(Auswahl, "btn_starten_Click", Auswahl, EventArgs.Empty)
                              End Sub)
        Assert.Equal(Datei, Haupt.var_Tonsatz.Datei)
        ' Loading the file as a task removes the editor's sheet from the main form.
        Assert.False(Haupt.Controls.Contains(Ed))
        Dim Ts = Tonsatz()
        Assert.Equal("34", Ts.Taktart)
        Assert.Equal(Übersetzen(284), Ts.Get_Tonart())
        Assert.Equal({1, 1, 0, 4}, Note(Ts.TaktNoten(1, 1, 4)))
        Assert.Equal({0, 7, 0, 4}, Note(Ts.TaktNoten(1, 2, 4)))
        ' The Dauer-0 line at position 3 leaves that soprano place empty.
        Assert.False(Ts.TaktNoten(1, 3, 4).Belegt)
        ' An empty first or last field yields an empty Basston and an empty joined Zusatz.
        Assert.Equal({"", "T", ""}, Funktion(Ts.Funktionen(1)))
        ' "7/9" is stored as two Zusatz entries, which Funktion joins with commas into "7,9".
        Assert.Equal({"3", "D", "7,9"}, Funktion(Ts.Funktionen(2)))
        Assert.Equal({"", "T", "4-,3"}, Funktion(Ts.Funktionen(3)))
        Haupt.Hide()
    End Sub

    <Fact>
    Public Sub Generalbass_zeigt_Bass_und_Bezifferung_unter_pnl_gb_header()
        Umgebung.Vorbereiten("gerd")
        Dim Haupt = Umgebung.Hauptfenster
        Haupt.Show()
        Umgebung.Aufrufen(Haupt, "GeneralbassToolStripMenuItem_Click", Haupt, EventArgs.Empty)
        ' Given a Type, Feld reads a static field, here the sheet kept by md_generalbass.
        Dim Gb As ctl_tonsatz = Umgebung.Feld(GetType(md_generalbass), "TonsatzControl")
        Assert.True(Haupt.Controls.Contains(Gb))
        Assert.True(Haupt.pnl_gb_header.Visible)
        Assert.Equal(0, Haupt.pnl_gb_header.Location.X)

        ' Jede Zeile der gezogenen Aufgabe: Stelle,Oktave,Ton,Vorzeichen,Dauer[*Bezifferung]
        Dim Aufgabe = Letzte_Aufgabe("gerd")
        Assert.StartsWith("21_1_", Aufgabe)
        ' The first 5 lines of the task file are skipped and blank lines dropped; each remaining
        ' line is one bass note, and their count must match the number of positions.
        Dim Zeilen = File.ReadAllLines(md_xml.Pfad_Programm & "data/xml/" & Aufgabe).Skip(5).Where(Function(z) z.Trim <> "").ToArray()
        Assert.Equal(Zeilen.Length, Gb.Funktionen.Length - 1)
        For Each Zeile In Zeilen
            Dim Teile = Zeile.Trim.Split("*"c)
            Dim W = Teile(0).Split(","c).Select(Function(x) CInt(x)).ToArray()
            Assert.True(Gb.TaktNoten(3, W(0), 1).Belegt)
            Assert.Equal(W.Skip(1).ToArray(), Note(Gb.TaktNoten(3, W(0), 1)))
            ' A line without "*" expects a single space as the joined Zusatz.
            Assert.Equal(If(Teile.Length = 2, Teile(1), " "), String.Join(",", Gb.Funktionen(W(0)).Zusatz))
        Next

        ' Ein Klick in die Basszeile ändert den gegebenen Bass nicht.
        Dim Bass = Note(Gb.TaktNoten(3, 1, 1))
        Umgebung.Aufrufen(Gb, "Add_Note", 3, 1, 2, -1, 0, 1)
        Assert.Equal(Bass, Note(Gb.TaktNoten(3, 1, 1)))
        Haupt.Hide()
    End Sub

    <Fact>
    Public Sub Stimmführung_meldet_Quint_und_Oktavparallelen_Stimmlage_und_falschen_Ton()
        Dim Ordner = Umgebung.Vorbereiten("rita")
        Dim Haupt = Umgebung.Hauptfenster
        Haupt.Show()
        Dim Datei = Ordner & "regeln.mslts"
        ' Two chords in 4/4, both with soprano c'' (octave 1, note 1), functions T and then S.
        File.WriteAllLines(Datei, {"44", "0", "0", "2", "2", "<noten>", "1,1,0,2,1,4", "1,1,0,2,2,4", "<ende_noten>", ",T,", ",S,"})
        Haupt.var_Tonsatz.Datei = Datei
        md_main.Restore_Panel_Locations()
        md_tonsatz.ts_laden()
        Dim Ts = Tonsatz()

        ' Richtig: c-g-e'-c'' -> f-a-f'-c''
        Setzen(Ts, 1, -1, 1, -1, 5, 0, 3, 1, 1)
        Setzen(Ts, 2, -1, 4, -1, 6, 0, 4, 1, 1)
        Prüfen(Ts)
        Assert.False(Ts.ts_fehlerliste(1).Fehler, Meldungen(Ts, 1))
        Assert.False(Ts.ts_fehlerliste(2).Fehler, Meldungen(Ts, 2))

        ' Bass und Tenor c-g -> f-c': Quintparallele
        Setzen(Ts, 2, -1, 4, 0, 1, 0, 6, 1, 1)
        Prüfen(Ts)
        ' The expected text is built from several translated parts, checked as one contiguous run
        ' inside the messages of position 1.
        Assert.Contains(Übersetzen(493) & Übersetzen(491) & Übersetzen(494) & Übersetzen(492) & Übersetzen(469), Meldungen(Ts, 1))
        Assert.DoesNotContain(Übersetzen(468), Meldungen(Ts, 1))

        ' Bass und Alt c-c' -> f-f': Oktavparallele
        Setzen(Ts, 1, -1, 1, -1, 5, 0, 1, 1, 3)
        Setzen(Ts, 2, -1, 4, -1, 6, 0, 4, 1, 1)
        Prüfen(Ts)
        Assert.Contains(Übersetzen(493) & Übersetzen(491) & Übersetzen(495) & Übersetzen(492) & Übersetzen(468), Meldungen(Ts, 1))
        Assert.DoesNotContain(Übersetzen(469), Meldungen(Ts, 1))

        ' Bass C liegt unter E, dem tiefsten Ton der Basslage.
        Setzen(Ts, 1, -2, 1, -1, 5, 0, 3, 1, 1)
        Prüfen(Ts)
        Assert.Contains(Übersetzen(472) & Übersetzen(493) & Übersetzen(473), Meldungen(Ts, 1))
        Assert.Equal(Brushes.Red, Ts.TaktNoten(3, 1, 1).Farbe)

        ' Alt d' ist kein Ton der Tonika.
        Setzen(Ts, 1, -1, 1, -1, 5, 0, 2, 1, 1)
        Prüfen(Ts)
        Assert.Contains(Übersetzen(472) & Übersetzen(495) & Übersetzen(480), Meldungen(Ts, 1))
        Assert.DoesNotContain(Übersetzen(473), Meldungen(Ts, 1))

        ' SLIPS 11: Steigt eine Stimme zu ihrem Anfangston zurück, wird der Schritt nur ermäßigt,
        ' solange sie höchstens 2 Halbtöne darüber endet (Tenor g -> c', 5 Halbtöne, 5 x 4 = 20).
        Dim Vorher = Akkord(-1, 1, -1, 5, 0, 3, 1, 1)
        Dim Jetzt = Akkord(-1, 1, 0, 1, 0, 5, 1, 3)
        Dim Ohne = Wert(Vorher, Jetzt, Akkord(-1, 1, -1, 3, 0, 3, 1, 1))
        ' Worked example: ending on c' is 1 semitone above b, within 2, so the step is reduced by
        ' 5 x 4 = 20; 3 semitones above a is not.
        Assert.Equal(Ohne - 20, Wert(Vorher, Jetzt, Akkord(-1, 1, -1, 7, 0, 3, 1, 1)))
        Assert.Equal(Ohne, Wert(Vorher, Jetzt, Akkord(-1, 1, -1, 6, 0, 3, 1, 1)))
        Haupt.Hide()
    End Sub

    ''' <summary>
    ''' The sheet of the practice task is a static field of md_tonsatz.
    ''' </summary>
    Private Function Tonsatz() As ctl_tonsatz
        Return Umgebung.Feld(GetType(md_tonsatz), "TonsatzControl")
    End Function

    ''' <summary>Der Prüfen-Eintrag des Steuerelements (er verzweigt nach dem Aufgabentyp).</summary>
    Private Sub Prüfen(ByVal Ts As ctl_tonsatz)
        Umgebung.Aufrufen(Ts, "ToolStripMenuItem1_Click", Ts, EventArgs.Empty)
    End Sub

    Private Function Meldungen(ByVal Ts As ctl_tonsatz, ByVal Stelle As Integer) As String
        ' Beschreibung is cast to strings and joined with " | ", so the Contains checks match
        ' within a single message or across neighbours.
        Return String.Join(" | ", Ts.ts_fehlerliste(Stelle).Beschreibung.Cast(Of String)())
    End Function

    ''' <summary>Die zuletzt in &lt;Benutzer&gt;_exc.xml eingetragene (gezogene) Aufgabe.</summary>
    Private Function Letzte_Aufgabe(ByVal Benutzer As String) As String
        ' The last non-blank line of the user's exc file, trimmed, is the task drawn most
        ' recently.
        Return File.ReadAllLines(md_xml.Pfad_Benutzer & Benutzer & "_exc.xml").Last(Function(z) z.Trim <> "").Trim
    End Function

    Private Function Note(ByVal N As ctl_tonsatz.Noten_Info) As Integer()
        Return {N.Oktave, N.Tonhöhe, N.Vorzeichen, N.Dauer}
    End Function

    Private Function Funktion(ByVal F As ctl_tonsatz.Funktionseigenschaft) As String()
        Return {F.Basston, F.Funktion, String.Join(",", F.Zusatz)}
    End Function

    ''' <summary>Schreibt Bass, Tenor, Alt und Sopran einer Stelle als Paare Oktave, TonNr.</summary>
    Private Sub Setzen(ByVal Ts As ctl_tonsatz, ByVal Stelle As Integer, ByVal ParamArray Lage() As Integer)
        ' Bass sits in row 3 and the upper voices in row 1; the voice numbers 1, 1, 2 and 4 select
        ' bass, tenor, alto and soprano.
        Dim Zeile() As Integer = {3, 1, 1, 1}
        Dim Stimme() As Integer = {1, 1, 2, 4}
        For s = 0 To 3
            ' Each note gets Dauer 2 and a black Farbe, which clears any red mark left by an
            ' earlier check.
            Ts.TaktNoten(Zeile(s), Stelle, Stimme(s)) = New ctl_tonsatz.Noten_Info With {.Belegt = True, .Oktave = Lage(2 * s), .Tonhöhe = Lage(2 * s + 1), .Dauer = 2, .Farbe = Brushes.Black}
        Next
    End Sub

    Private Function Akkord(ByVal ParamArray Lage() As Integer) As md_tonsatz.Akkord_Info
        ' The chord is given function T, an empty Basston and a single empty Zusatz, with four
        ' tones in the order bass, tenor, alto, soprano.
        Dim A As New md_tonsatz.Akkord_Info
        A.Funktion.Funktion = "T"
        A.Funktion.Basston = ""
        A.Funktion.Zusatz = {""}
        A.Töne = New md_harmonie.Ton_Info(3) {}
        For s = 0 To 3
            A.Töne(s).Oktave = Lage(2 * s)
            A.Töne(s).TonNr = Lage(2 * s + 1)
            A.Töne(s).Belegt = True
        Next
        Return A
    End Function

    ''' <summary>Tonsatz_Akkordprüfung an Stelle 2, nur bewertend (ohne Fehlermeldungen), in C-Dur.</summary>
    Private Function Wert(ByVal Vorher As md_tonsatz.Akkord_Info, ByVal Jetzt As md_tonsatz.Akkord_Info, ByVal Start As md_tonsatz.Akkord_Info) As Long
        ' The private static routine is found by name and called with no instance; Start is passed
        ' in fifth place and False in sixth.
        Dim Prüfung = GetType(md_tonsatz).GetMethod("Tonsatz_Akkordprüfung", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Return Prüfung.Invoke(Nothing, New Object() {Vorher, 0, Jetzt, 0, Start, False, 2})
    End Function
End Class
