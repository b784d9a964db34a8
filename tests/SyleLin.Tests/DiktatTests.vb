Imports System.IO
Imports NAudio.Midi

''' <summary>
''' Rhythmus- und Melodiediktat so, wie das Programm sie verbindet: Menüpunkt -> Einstellungsfenster
''' -> Vorbereiten (erzeugt vier Takte, legt ein NotenControl an und spielt nach einer Sekunde
''' vor) -> MIDI-Datei im Mediaplayer -> Eingabe mit der Maus im NotenControl -> dessen
''' Überprüfen-Knopf -> frm_einzelstatistik -> Ergebnisdatei.
''' </summary>
Public Class DiktatTests

    Private Function Haupt() As frm_main
        Umgebung.Hauptfenster.Show()
        Return Umgebung.Hauptfenster
    End Function

    ''' <summary>
    ''' Öffnet das Einstellungsfenster über den Menüpunkt (modal, wie im Programm), stellt es mit
    ''' Einstellen ein und startet. Gibt die MIDI-Datei des Vorspielens zurück, gelesen, solange
    ''' der Mediaplayer sie spielt (danach löscht *_fortsetzen sie).
    ''' </summary>
    Private Function Diktat_starten(ByVal Menüpunkt As String, ByVal Einstellen As Action(Of Form)) As MidiFile
        Dim H = Haupt()
        Dim Pfad As String = md_xml.Pfad_TEMP & "msl_midi.mid"
        Dim Datei As MidiFile = Nothing
        Dim Gespielt As AxWMPLib._WMPOCXEvents_PlayStateChangeEventHandler = Sub(s, e) If e.newState = 3 Then Datei = New MidiFile(Pfad, False)
        AddHandler H.MediaPlayer.PlayStateChange, Gespielt
        Umgebung.Mit_Dialogen(Sub() Umgebung.Aufrufen(H, Menüpunkt, H, EventArgs.Empty),
                              Sub(f)
                                  Einstellen(f)
                                  Umgebung.Aufrufen(f, "btn_starten_Click", f, EventArgs.Empty)
                              End Sub)
        Umgebung.Warten(Function() Datei IsNot Nothing AndAlso Not File.Exists(Pfad), 10000)
        RemoveHandler H.MediaPlayer.PlayStateChange, Gespielt
        Assert.NotNull(Datei)
        Return Datei
    End Function

    ''' <summary>Takt 1 = 4/4, 2 = 3/4; kleinste Pause; vorgespielt wird einmal "Takt 1-4".</summary>
    Private Function Rhythmus_starten(ByVal Takt As Integer, ByVal Schwierigkeit As Integer) As MidiFile
        Return Diktat_starten("RhythmusdiktatToolStripMenuItem_Click",
                              Sub(f)
                                  Dim r = DirectCast(f, frm_rhythmus)
                                  r.cbo_taktart.SelectedIndex = Takt : r.cbo_schwierigkeit.SelectedIndex = Schwierigkeit - 1
                                  r.txt_pause.Text = "5" : r.txt_modus_anzeige.Text = "Takt 1-4"
                                  r.chk_vorzählen.Checked = True
                              End Sub)
    End Function

    Private Function Melodie_starten(ByVal Takt As Integer, ByVal Schwierigkeit As Integer, ByVal Tonalität As Integer, ByVal Kadenz As Boolean) As MidiFile
        Return Diktat_starten("MelodiediktatToolStripMenuItem_Click",
                              Sub(f)
                                  Dim m = DirectCast(f, frm_melodie)
                                  m.cbo_taktart.SelectedIndex = Takt : m.cbo_schwierigkeit.SelectedIndex = Schwierigkeit - 1
                                  m.txt_pause.Text = "5" : m.txt_modus_anzeige.Text = "Takt 1-4"
                                  m.cbo_tonalität.SelectedIndex = Tonalität : m.chk_Kadenz.Checked = Kadenz
                              End Sub)
    End Function

    ''' <summary>Wartet, bis das zuletzt vorbereitete Diktat einmal vorgespielt hat.</summary>
    Private Sub Ausspielen(ByVal Modul As Type)
        Dim Uhr = DirectCast(Umgebung.Feld(Modul, "_tmr_abspielen"), Timer)
        Umgebung.Warten(Function() Not Uhr.Enabled AndAlso Not File.Exists(md_xml.Pfad_TEMP & "msl_midi.mid"), 10000)
    End Sub

    Private Function Eingabe(ByVal Modul As Type) As NotenControl
        Return DirectCast(Umgebung.Feld(Modul, "Notencontrol1"), NotenControl)
    End Function

    ''' <summary>Mausereignis auf Takt T, d Pixel nach Taktbeginn, in der Höhe von Ton/Oktave.</summary>
    Private Function Maus(ByVal T As Integer, ByVal d As Integer, ByVal Ton As Integer, ByVal Okt As Integer, Optional ByVal Taste As MouseButtons = MouseButtons.Left) As MouseEventArgs
        Return New MouseEventArgs(Taste, 1, 125 + ((T - 1) Mod 2) * 330 + d, 100 + ((T - 1) \ 2) * 140 + 20 + 5 * (7 - Ton - 7 * Okt), 0)
    End Function

    Private Sub Klicken(ByVal nc As NotenControl, ByVal e As MouseEventArgs)
        Umgebung.Aufrufen(nc, "NotenControl_MouseDown", nc, e)
    End Sub

    ''' <summary>
    ''' Schreibt eine Note wie ein Benutzer: Notenwert, Punkt und Vorzeichen über die Knöpfe, dann
    ''' ein Klick hinter die letzte Note des Takts.
    ''' </summary>
    Private Sub Schreiben(ByVal nc As NotenControl, ByVal T As Integer, ByVal Note As NotenControl.Noten_Info)
        If nc.btn_punktierung.Checked <> (Note.Dauer = 3 Or Note.Dauer = 5 Or Note.Dauer = 9) Then nc.btn_punktierung.PerformClick()
        Select Case Note.Dauer
            Case 1 : nc.btn_ganze.PerformClick()
            Case 2, 3 : nc.btn_halbe.PerformClick()
            Case 4, 5 : nc.btn_viertel.PerformClick()
            Case 8, 9 : nc.btn_achtel.PerformClick()
            Case 16 : nc.btn_sechzehntel.PerformClick()
        End Select
        If nc.btn_kreuz.Checked <> (Note.Vorzeichen = 1) Then nc.btn_kreuz.PerformClick()
        If nc.btn_b.Checked <> (Note.Vorzeichen = 2) Then nc.btn_b.PerformClick()
        Klicken(nc, Maus(T, 320, Note.Tonhöhe, Note.Oktave))
    End Sub

    ''' <summary>Die erzeugten Noten einer Stimme, Takt für Takt, in Spielreihenfolge.</summary>
    Private Function Folge(ByVal TPos(,) As Integer, ByVal Noten(,,) As NotenControl.Noten_Info, ByVal Stimme As Integer) As List(Of NotenControl.Noten_Info)
        Return (From T In Enumerable.Range(1, 4) From n In Enumerable.Range(1, TPos(T, Stimme)) Select Noten(T, n, Stimme)).ToList()
    End Function

    ''' <summary>Notenwert in Sechzehnteln (Achteltriole 10 = 4/3).</summary>
    Private Function Sechzehntel(ByVal Dauer As Integer) As Double
        Dim Werte As New Dictionary(Of Integer, Double) From {{1, 16}, {2, 8}, {3, 12}, {4, 4}, {5, 6}, {8, 2}, {9, 3}, {16, 1}, {10, 4 / 3}}
        Return If(Werte.ContainsKey(Dauer), Werte(Dauer), 0)
    End Function

    Private Function Anschläge(ByVal Datei As MidiFile, ByVal Spur As Integer) As List(Of NoteOnEvent)
        Return Datei.Events(Spur).OfType(Of NoteOnEvent)().Where(Function(n) n.Velocity > 0).ToList()
    End Function

    ''' <summary>Überprüft mit Aktion; gibt "Punkte/Gesamt" aus frm_einzelstatistik zurück.</summary>
    Private Function Ergebnis(ByVal Aktion As Action) As String
        Dim Text As String = Nothing
        Umgebung.Mit_Dialogen(Aktion, Sub(f)
                                          Dim s = TryCast(f, frm_einzelstatistik)
                                          If s IsNot Nothing Then Text = s.Erreichte_Punkte & "/" & s.Gesamtpunkte
                                      End Sub)
        Return Text
    End Function

    Private Function Gespeichert(ByVal Typ As Integer) As Single()
        Return md_xml.Get_Ergebnisse_History(Typ).Where(Function(e) Not String.IsNullOrEmpty(e.Datum)).Select(Function(e) e.Prozentsatz).ToArray()
    End Function

    <Fact>
    Public Sub Rhythmusdiktat_spielt_den_Rhythmus_und_wertet_die_Mauseingabe()
        Umgebung.Vorbereiten("rita")
        Dim Datei = Rhythmus_starten(1, 5)                      ' 4/4, Ganze bis Achtel
        Dim H = Haupt()
        Dim nc = Eingabe(GetType(md_rhythmus))
        Assert.Equal(19, H.Aktuelle_AufgabenNr)
        Assert.True(H.pnl_rhythmus_header.Visible)
        Assert.Contains(nc, H.Controls.Cast(Of Control)())
        Assert.False(H.mnu_main.Enabled)

        Dim TPos(,) As Integer = Nothing, Noten(,,) As NotenControl.Noten_Info = Nothing
        md_rhythmus.Rhythmus_Lösungsübergabe(TPos, Noten)
        Dim Rhythmus = Folge(TPos, Noten, 2)
        ' Spur 2 trägt den Rhythmus, jede Note so lang wie ihr Wert (Viertel = 100 Ticks, die
        ' Auflösung ist das Tempo); Spur 3 zählt vier Schläge vor.
        Assert.Equal(CInt(Umgebung.Feld(GetType(md_rhythmus), "Tempo")), Datei.DeltaTicksPerQuarterNote)
        Dim Gespielt = Anschläge(Datei, 1)
        Assert.Equal(Rhythmus.Count, Gespielt.Count)
        Dim Beginn As Double = 0
        For i = 0 To Rhythmus.Count - 1
            Assert.Equal(CLng(Beginn * 25), Gespielt(i).AbsoluteTime - Gespielt(0).AbsoluteTime)
            Beginn += Sechzehntel(Rhythmus(i).Dauer)
        Next
        Assert.Equal(4, Anschläge(Datei, 2).Count)
        Assert.Equal(400L, Gespielt(0).AbsoluteTime)

        For T = 1 To 4
            For n = 1 To TPos(T, 2)
                Schreiben(nc, T, Noten(T, n, 2))
            Next
            Assert.Equal(TPos(T, 2), nc.TPos(T, 2))
        Next
        Dim n_Gesamt = Rhythmus.Count
        Assert.Equal(n_Gesamt & "/" & n_Gesamt, Ergebnis(Sub() Umgebung.Aufrufen(nc, "ToolStripButton13_Click", nc, EventArgs.Empty)))
        Assert.Equal(Brushes.Green, nc.TaktNoten(1, 1, 2).Farbe)
        Assert.True(H.mnu_main.Enabled)

        ' Ein geänderter Notenwert: nur diese Note zählt nicht.
        nc.TaktNoten(1, 1, 2).Dauer = If(Noten(1, 1, 2).Dauer = 4, 2, 4)
        Assert.Equal((n_Gesamt - 1) & "/" & n_Gesamt, Ergebnis(AddressOf md_rhythmus.Rhythmus_Überprüfen))
        Assert.Equal(Brushes.Red, nc.TaktNoten(1, 1, 2).Farbe)
        Assert.Equal(2, Gespeichert(19).Length)
        Assert.Equal(100.0F, Gespeichert(19)(0))
        H.Hide()
    End Sub

    <Fact>
    Public Sub Melodiediktat_spielt_die_Melodie_und_wertet_die_Mauseingabe()
        Umgebung.Vorbereiten("mara")
        Dim Datei = Melodie_starten(2, 5, 0, True)              ' 3/4, tonal, mit Kadenz
        Dim H = Haupt()
        Dim nc = Eingabe(GetType(md_melodie))
        Assert.Equal(4, H.Aktuelle_AufgabenNr)
        Assert.True(H.pnl_mel_header.Visible)
        Assert.Contains(nc, H.Controls.Cast(Of Control)())

        Dim TPos(,) As Integer = Nothing, Noten(,,) As NotenControl.Noten_Info = Nothing
        md_melodie.Melodie_Lösungsübergabe(TPos, Noten)
        Dim Melodie = Folge(TPos, Noten, 1)
        Assert.Equal(nc.Get_Ton_Name(Melodie(0).Tonhöhe, Melodie(0).Oktave, Melodie(0).Vorzeichen), H.grd_mel_anzeige.Rows(2).Cells(3).Value)
        ' Spur 1: vier Kadenzgrundtöne (T S D T), dann die Melodie in ihren Tonhöhen; sie
        ' beginnt auf dem Grundton der Kadenz.
        Assert.Equal(CInt(Umgebung.Feld(GetType(md_melodie), "Tempo")), Datei.DeltaTicksPerQuarterNote)
        Dim Gespielt = Anschläge(Datei, 0)
        Assert.Equal(Melodie.Select(Function(m) CInt(md_h1.Get_MIDI_Tonhöhe(m.Oktave, m.Tonhöhe, m.Vorzeichen))), Gespielt.Skip(4).Select(Function(g) g.NoteNumber))
        Assert.Equal(Gespielt(0).NoteNumber Mod 12, Gespielt(4).NoteNumber Mod 12)
        Assert.Equal(Gespielt(0).NoteNumber, Gespielt(3).NoteNumber)

        For T = 1 To 4
            For n = 1 To TPos(T, 1)
                Schreiben(nc, T, Noten(T, n, 1))
            Next
        Next
        Dim n_Gesamt = Melodie.Count
        Assert.Equal(n_Gesamt & "/" & n_Gesamt, Ergebnis(Sub() Umgebung.Aufrufen(nc, "ToolStripButton13_Click", nc, EventArgs.Empty)))

        ' Ein falscher Ton (eine Stufe höher): nur diese Note zählt nicht.
        nc.TaktNoten(2, 1, 1).Tonhöhe = Noten(2, 1, 1).Tonhöhe Mod 7 + 1
        Assert.Equal((n_Gesamt - 1) & "/" & n_Gesamt, Ergebnis(AddressOf md_melodie.Melodie_Überprüfen))
        Assert.Equal(Brushes.Red, nc.TaktNoten(2, 1, 1).Farbe)
        Assert.Equal(Brushes.Green, nc.TaktNoten(1, 1, 1).Farbe)
        Assert.Equal(2, Gespeichert(4).Length)
        H.Hide()
    End Sub

    ''' <summary>
    ''' Ein Klick schreibt eine Note der gewählten Dauer in der Tonhöhe unter der Maus (mit dem
    ''' Vorzeichen der Symbolleiste) hinter die letzte oder vor die angeklickte Note; ein Klick auf
    ''' eine Note in ihrer Höhe wählt sie aus; die rechte Taste schreibt nichts; die Mausbewegung
    ''' zeigt den Ton unter der Maus.
    ''' </summary>
    <Fact>
    Public Sub Mausklick_im_NotenControl_schreibt_Noten_und_waehlt_sie_aus()
        Umgebung.Vorbereiten("moritz")
        Dim nc As New NotenControl
        nc.Daten_Laden("44", 0, 0, False)

        Umgebung.Aufrufen(nc, "NotenControl_MouseMove", nc, Maus(3, 10, 1, 1))
        Assert.Equal("c''", nc.lbl_note.Text)
        nc.btn_viertel.PerformClick()
        nc.btn_kreuz.PerformClick()
        Klicken(nc, Maus(3, 10, 4, 0))                          ' leerer Takt 3: fis'
        Assert.Equal(1, nc.TPos(3, 1))
        Assert.Equal({4, 4, 0, 1}, {nc.TaktNoten(3, 1, 1).Dauer, nc.TaktNoten(3, 1, 1).Tonhöhe, nc.TaktNoten(3, 1, 1).Oktave, nc.TaktNoten(3, 1, 1).Vorzeichen})

        nc.btn_kreuz.PerformClick()
        nc.btn_halbe.PerformClick()
        Klicken(nc, Maus(3, 320, 6, -1))                        ' hinter die Viertel: a (Hilfslinie)
        Klicken(nc, Maus(2, 200, 7, -1))                        ' Takt 2: h
        Klicken(nc, Maus(3, 40, 5, 1, MouseButtons.Right))       ' rechte Taste: nichts
        Assert.Equal({2, 6, -1, 0}, {nc.TaktNoten(3, 2, 1).Dauer, nc.TaktNoten(3, 2, 1).Tonhöhe, nc.TaktNoten(3, 2, 1).Oktave, nc.TaktNoten(3, 2, 1).Vorzeichen})
        Assert.Equal({7, -1}, {nc.TaktNoten(2, 1, 1).Tonhöhe, nc.TaktNoten(2, 1, 1).Oktave})
        Assert.Equal({0, 1, 2, 0}, {nc.TPos(1, 1), nc.TPos(2, 1), nc.TPos(3, 1), nc.TPos(4, 1)})

        Klicken(nc, Maus(3, 40, 5, 1))                          ' auf die Viertel, andere Höhe: g'' davor
        Assert.Equal(3, nc.TPos(3, 1))
        Assert.Equal({5, 1, 2}, {nc.TaktNoten(3, 1, 1).Tonhöhe, nc.TaktNoten(3, 1, 1).Oktave, nc.TaktNoten(3, 1, 1).Dauer})
        Assert.Equal(4, nc.TaktNoten(3, 2, 1).Tonhöhe)

        Klicken(nc, Maus(3, 150, 4, 0))                         ' auf fis' in seiner Höhe: auswählen
        Assert.Equal(3, nc.TPos(3, 1))
        Assert.Equal(New Rectangle(3, 2, 0, 0), Umgebung.Feld(nc, "Selektierung"))
        nc.ToolStripButton10.PerformClick()                     ' die ausgewählte Note löschen
        Assert.Equal(2, nc.TPos(3, 1))
        Assert.Equal({5, 6}, {nc.TaktNoten(3, 1, 1).Tonhöhe, nc.TaktNoten(3, 2, 1).Tonhöhe})
    End Sub

    ''' <summary>
    ''' Der erzeugte Rhythmus: jeder Takt ist voll (3/4 = 12, 4/4 = 16 Sechzehntel, Triolen zu
    ''' dritt auf einem Schlag), nur Notenwerte der Stufe, das Tempo der Stufe als Auflösung.
    ''' </summary>
    <Fact>
    Public Sub Erzeugte_Rhythmen_fuellen_jeden_Takt_mit_Werten_der_Stufe()
        Umgebung.Vorbereiten("ralf")
        For Each Stufe In {New With {.Takt = 2, .Grad = 10, .Länge = 12, .Werte = {1, 2, 3, 4, 5, 8, 9, 16, 10}, .Tempo = 100},
                           New With {.Takt = 1, .Grad = 1, .Länge = 16, .Werte = {1, 2, 3, 4}, .Tempo = 50}}
            Rhythmus_starten(Stufe.Takt, Stufe.Grad)
            Assert.Equal(Stufe.Tempo, CInt(Umgebung.Feld(GetType(md_rhythmus), "Tempo")))
            Assert.Equal(Stufe.Länge \ 4 & "/4", Haupt.grd_rhy_anzeige.Rows(0).Cells(1).Value)
            For Versuch = 1 To 15
                md_main.Restore_Panel_Locations()
                md_rhythmus.Rhythmus_Vorbereiten()
                Dim TPos(,) As Integer = Nothing, Noten(,,) As NotenControl.Noten_Info = Nothing
                md_rhythmus.Rhythmus_Lösungsübergabe(TPos, Noten)
                For T = 1 To 4
                    Dim Summe As Double = 0
                    For n = 1 To TPos(T, 2)
                        Assert.Contains(Noten(T, n, 2).Dauer, Stufe.Werte)
                        If Noten(T, n, 2).Triole Then
                            Assert.Equal(0.0, Math.Round(Summe, 6) Mod 4)
                            Assert.Equal({10, 10, 10}, {Noten(T, n, 2).Dauer, Noten(T, n + 1, 2).Dauer, Noten(T, n + 2, 2).Dauer})
                        End If
                        Summe += Sechzehntel(Noten(T, n, 2).Dauer)
                    Next
                    Assert.Equal(Stufe.Länge, Math.Round(Summe, 6))
                Next
            Next
        Next
        Ausspielen(GetType(md_rhythmus))
        Haupt.Hide()
    End Sub

    ''' <summary>
    ''' Die erzeugte Melodie: tonal in einer Tonart mit höchstens vier Vorzeichen, beginnt auf dem
    ''' Grundton, jeder Ton trägt die Vorzeichen der Tonart, bleibt zwischen a und f'' und springt
    ''' auf Stufe 1 höchstens eine Sekunde; jeder Takt ist voll.
    ''' </summary>
    <Fact>
    Public Sub Erzeugte_Melodien_bleiben_in_Tonart_Umfang_und_Sprungweite()
        Umgebung.Vorbereiten("meike")
        Melodie_starten(2, 1, 0, False)                         ' 3/4, Bis Sekund, tonal
        Dim Kreuze = {4, 1, 5, 2, 6, 3, 7}, Bs = {7, 3, 6, 2, 5, 1, 4}
        For Versuch = 1 To 30
            md_main.Restore_Panel_Locations()
            md_melodie.mel_Vorbereiten()
            Dim Tonart = CInt(Umgebung.Feld(GetType(md_melodie), "Tonart"))
            Dim Moll = CInt(Umgebung.Feld(GetType(md_melodie), "Tongeschlecht")) = 1
            Assert.InRange(Tonart, -4, 4)
            Dim TPos(,) As Integer = Nothing, Noten(,,) As NotenControl.Noten_Info = Nothing
            md_melodie.Melodie_Lösungsübergabe(TPos, Noten)
            Dim Melodie = Folge(TPos, Noten, 1)
            Assert.Equal((((If(Moll, 5, 0) + 4 * Tonart) Mod 7) + 7) Mod 7 + 1, Melodie(0).Tonhöhe)
            Dim Stufe_vorher = Melodie(0).Tonhöhe - 1 + 7 * Melodie(0).Oktave
            For Each m In Melodie
                Dim Vorzeichen = If(Tonart > 0 AndAlso Array.IndexOf(Kreuze, m.Tonhöhe) < Tonart, 1, If(Tonart < 0 AndAlso Array.IndexOf(Bs, m.Tonhöhe) < -Tonart, 2, 0))
                Assert.Equal(Vorzeichen, m.Vorzeichen)
                Dim Stufe = m.Tonhöhe - 1 + 7 * m.Oktave
                Assert.InRange(Stufe, -2, 10)
                Assert.InRange(Stufe - Stufe_vorher, -1, 1)
                Stufe_vorher = Stufe
            Next
            For T = 1 To 4
                Assert.Equal(12.0, Enumerable.Range(1, TPos(T, 1)).Sum(Function(n) Sechzehntel(Noten(T, n, 1).Dauer)))
            Next
        Next
        Ausspielen(GetType(md_melodie))
        Haupt.Hide()
    End Sub

    ''' <summary>
    ''' Die Überprüfung fasst übergebundene Noten zu einer zusammen, zählt fehlende Noten mit und
    ''' färbt überzählige rot, ohne sie zu zählen; freitonal gilt eine enharmonische Schreibweise.
    ''' </summary>
    <Fact>
    Public Sub Ueberpruefung_bindet_Halteboegen_zaehlt_Fehlendes_und_nimmt_Enharmonik_freitonal()
        Umgebung.Vorbereiten("uwe")
        Rhythmus_starten(1, 1)                                  ' 4/4, nur Viertel bis Ganze
        Dim nc = Eingabe(GetType(md_rhythmus))
        Dim TPos(,) As Integer = Nothing, Noten(,,) As NotenControl.Noten_Info = Nothing
        md_rhythmus.Rhythmus_Lösungsübergabe(TPos, Noten)
        Dim n_Gesamt = Folge(TPos, Noten, 2).Count
        Dim Hälften As New Dictionary(Of Integer, Integer()) From {{1, {2, 2}}, {2, {4, 4}}, {3, {2, 4}}, {4, {8, 8}}}
        For n = TPos(1, 2) To 1 Step -1                         ' Takt 1: erste Note als zwei gebundene
            Noten(1, n + 1, 2) = Noten(1, n, 2)
        Next
        TPos(1, 2) += 1
        Noten(1, 1, 2).Dauer = Hälften(Noten(1, 2, 2).Dauer)(0) : Noten(1, 1, 2).Haltebogen = True
        Noten(1, 2, 2).Dauer = Hälften(Noten(1, 2, 2).Dauer)(1)
        TPos(2, 2) -= 1                                         ' Takt 2: letzte Note fehlt
        TPos(3, 2) += 1                                         ' Takt 3: eine Note zu viel
        Noten(3, TPos(3, 2), 2) = Noten(3, 1, 2)
        nc.TaktNoten = Noten : nc.TPos = TPos
        Assert.Equal((n_Gesamt - 1) & "/" & n_Gesamt, Ergebnis(Sub() Umgebung.Aufrufen(nc, "ToolStripButton13_Click", nc, EventArgs.Empty)))
        Assert.Equal({Brushes.Green, Brushes.Green}, {nc.TaktNoten(1, 1, 2).Farbe, nc.TaktNoten(1, 2, 2).Farbe})
        Assert.Equal(Brushes.Red, nc.TaktNoten(3, TPos(3, 2), 2).Farbe)

        Melodie_starten(1, 5, 1, False)                         ' 4/4, freitonal
        md_melodie.Melodie_Lösungsübergabe(TPos, Noten)
        Do Until Umgedeutet(Noten(1, 1, 1)).HasValue            ' d, g, a ohne Vorzeichen haben keine
            md_main.Restore_Panel_Locations() : md_melodie.mel_Vorbereiten()
            md_melodie.Melodie_Lösungsübergabe(TPos, Noten)
        Loop
        n_Gesamt = Folge(TPos, Noten, 1).Count
        Noten(1, 1, 1) = Umgedeutet(Noten(1, 1, 1)).Value
        nc = Eingabe(GetType(md_melodie))
        nc.TaktNoten = Noten : nc.TPos = TPos
        Assert.Equal(n_Gesamt & "/" & n_Gesamt, Ergebnis(Sub() Umgebung.Aufrufen(nc, "ToolStripButton13_Click", nc, EventArgs.Empty)))
        Haupt.Hide()
    End Sub

    ''' <summary>Derselbe Ton anders geschrieben (etwa cis als des), falls es eine solche Schreibweise gibt.</summary>
    Private Function Umgedeutet(ByVal m As NotenControl.Noten_Info) As NotenControl.Noten_Info?
        For Each u In From t In Enumerable.Range(1, 7) From o In Enumerable.Range(-2, 5) From v In Enumerable.Range(0, 3)
                      Where t <> m.Tonhöhe AndAlso md_h1.Get_MIDI_Tonhöhe(o, t, v) = md_h1.Get_MIDI_Tonhöhe(m.Oktave, m.Tonhöhe, m.Vorzeichen)
            m.Tonhöhe = u.t : m.Oktave = u.o : m.Vorzeichen = u.v
            Return m
        Next
        Return Nothing
    End Function
End Class
