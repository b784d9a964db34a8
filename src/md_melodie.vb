''' <summary>
''' Generates a random four-bar melody for a dictation exercise, plays it back several times as
''' MIDI, and grades what the user notates against it. mel_Vorbereiten builds the solution in
''' Noten/TPos and derives tie-merged playback copies midi_noten/midi_tpos/midi_dauer through
''' Tondauern_Umwandeln. It then adds a NotenControl for input and starts the one-second timer. Each
''' tick counts down the pause; at zero the timer stops and MIDI_Abspielen writes and plays a
''' temporary MIDI file for the next entry of Reihenfolge, and melodie_fortsetzen resumes the
''' countdown and deletes the file. Melodie_Überprüfen merges the user's ties the same way, compares
''' note by note, colours the input and shows the statistics dialog, while mel_zurücksetzen removes
''' the input control.
''' </summary>
Module md_melodie
    ''' <summary>
    ''' Solution notes indexed as (bar 1-4, note slot 1-100, voice 1-2); the loops never use index 0
    ''' of any dimension. Here Dauer holds a duration code (see Get_Sechzehntel), not ticks.
    ''' </summary>
    Private Noten(4, 100, 2) As NotenControl.Noten_Info
    ''' <summary>
    ''' Number of notes per (bar, voice) in Noten; slots above this count are ignored everywhere.
    ''' </summary>
    Private TPos(4, 2) As Integer
    Private Notencontrol1 As NotenControl
    ''' <summary>
    ''' Hands out the unmerged solution, with ties still as separate notes, as new array objects
    ''' made by Clone, so reassigning them in the caller leaves Noten and TPos untouched.
    ''' </summary>
    Public Sub Melodie_Lösungsübergabe(ByRef o_TPos As Integer(,), ByRef o_TaktNoten As NotenControl.Noten_Info(,,))
        o_TPos = TPos.Clone
        o_TaktNoten = Noten.Clone
    End Sub
    Public Function Get_Anfangston_Melodie() As String
        ' Reads the first note of bar 1, voice 1; it needs Notencontrol1, so it works only after
        ' mel_Vorbereiten has created the control.
        Get_Anfangston_Melodie = Notencontrol1.Get_Ton_Name(Noten(1, 1, 1).Tonhöhe, Noten(1, 1, 1).Oktave, Noten(1, 1, 1).Vorzeichen)
    End Function
    Public Sub mel_zurücksetzen()
        ' Clearing the field afterwards means a repeated call finds Nothing and skips Dispose, and
        ' the next mel_Vorbereiten creates a fresh control.
        frm_main.Controls.Remove(Notencontrol1)
        If Notencontrol1 IsNot Nothing Then Notencontrol1.Dispose()
        Notencontrol1 = Nothing
    End Sub
    Public Sub mel_Vorbereiten()
        Dim Zufall As New Random
        Dim Rest As Integer, Länge As Integer, Einheit As Integer, Sprung As Integer, Position As Integer, Schritt As Integer
        Dim VZ(7) As Integer, T As Integer, n As Integer, i As Integer

        Pause = frm_main.var_Melodie.Pause
        Vorzählen = frm_main.var_Melodie.Vorzählen
        ' The cadence is played only for tonal melodies (Tonalität 0); free-tonal ones keep Tonart
        ' 0.
        Kadenz = frm_melodie.chk_Kadenz.Checked And frm_main.var_Melodie.Tonalität = 0
        ' Taktart becomes e.g. "44" or "34" for NotenControl.Daten_Laden, while
        ' var_Melodie.Taktart keeps the bare beat count used for bar lengths and the count-in.
        Taktart = frm_main.var_Melodie.Taktart & "4"
        ' Freitonal bleibt ohne Vorzeichen (C-Dur), tonal wird eine Tonart gewürfelt.
        Tonart = 0 : Tongeschlecht = 0
        ' Random.Next excludes its upper bound, so Tonart is -4..4 and Tongeschlecht 0 or 1;
        ' Tongeschlecht also selects the scale and the cadence chords.
        If frm_main.var_Melodie.Tonalität = 0 Then Tonart = Zufall.Next(-4, 5) : Tongeschlecht = Zufall.Next(2)

        ' Notenwerte in MIDI-Ticks (Viertel = 100), Triolen genau und gerundet
        For i = 1 To 18
            ' Duration code i maps to its sixteenths times 25 ticks, so code 4 is 100 ticks and
            ' code 5 is 150; codes without a mapping get 0.
            Dauer_Genau(i) = Get_Sechzehntel(i) * 25
            ' Codes 6, 10 and 18 are triplets at two thirds of the code two lower: code 10 is
            ' 50*2/3 = 33.33 exact and 33 rounded, so three of them add up to 99 ticks but 100
            ' exact, which is why Dauer_Genau is kept for grading.
            If i = 6 Or i = 10 Or i = 18 Then Dauer_Genau(i) = Get_Sechzehntel(i - 2) * 25 * 2 / 3
            Dauer(i) = CInt(Dauer_Genau(i))
        Next

        ' Tempo = Ticks je Viertel der MIDI-Datei (100 = 120 Viertel pro Minute)
        Tempo = 75
        ' Tempo is passed to MidiSequence as ticks per quarter; since quarters are written as 100
        ' ticks, 50 plays at 60 and 75 at 90 quarters per minute by the rule above. The random
        ' ranges give 50..75 and 75..100 because Next excludes its upper bound.
        If frm_main.var_Melodie.Tempo = Übersetzen(58) Then Tempo = 50
        If frm_main.var_Melodie.Tempo = Übersetzen(60) Then Tempo = 100
        If frm_main.var_Melodie.Tempo = Übersetzen(61) Then Tempo = Zufall.Next(50, 76)
        If frm_main.var_Melodie.Tempo = Übersetzen(62) Then Tempo = Zufall.Next(75, 101)

        ' Größter Sprung in Tonleiterstufen
        Sprung = 7
        ' Sprung bounds each random step between consecutive notes to -Sprung..+Sprung scale
        ' steps; the default of 7 allows an octave.
        If frm_main.var_Melodie.Sprünge = Übersetzen(83) Then Sprung = 1
        If frm_main.var_Melodie.Sprünge = Übersetzen(84) Then Sprung = 2
        If frm_main.var_Melodie.Sprünge = Übersetzen(85) Then Sprung = 3

        ' Kleinster Notenwert in Sechzehnteln: 1-3 Viertel, 4-7 Achtel, 8-10 Sechzehntel
        Einheit = 4
        If frm_main.var_Melodie.Schwierigkeitsgrad >= 4 Then Einheit = 2
        If frm_main.var_Melodie.Schwierigkeitsgrad >= 8 Then Einheit = 1

        ' Rhythmus: jeder Takt wird in der 1. Stimme mit zufälligen Notenwerten gefüllt
        Noten = New NotenControl.Noten_Info(4, 100, 2) {}
        TPos = New Integer(4, 2) {}
        For T = 1 To 4
            ' Rest is the bar length in sixteenths, 12 for 3/4 and 16 for 4/4.
            Rest = Val(frm_main.var_Melodie.Taktart) * 4
            Do While Rest > 0
                ' Länge is drawn from 1..Rest, so a note never overruns the bar and each bar sums
                ' exactly to its length.
                Länge = Zufall.Next(1, Rest + 1)
                ' ab Schwierigkeitsgrad 6 auf einer Zählzeit gelegentlich eine Achteltriole
                If frm_main.var_Melodie.Schwierigkeitsgrad >= 6 And Rest Mod 4 = 0 And Zufall.Next(6) = 0 Then
                    For n = 1 To 3
                        TPos(T, 1) += 1
                        Noten(T, TPos(T, 1), 1).Dauer = 10
                        Noten(T, TPos(T, 1), 1).Triole = (n = 1)
                    Next
                    Rest -= 4
                ElseIf Länge Mod Einheit = 0 And Get_Inv_Sechzehntel(Länge) <> 0 Then
                    TPos(T, 1) += 1
                    Noten(T, TPos(T, 1), 1).Dauer = Get_Inv_Sechzehntel(Länge)
                    Rest -= Länge
                End If
            Loop
        Next

        ' Tonhöhen: Beginn auf dem Grundton, dann Schritte bis Sprung Stufen zwischen a und f''.
        ' Position zählt Stammtöne ab c' (0 = c', 7 = c''); tonal gelten die Vorzeichen der Tonart.
        Dim Skala() As Ton_Info = Skalen_Töne(IIf(Tongeschlecht = 0, Übersetzen(39), Übersetzen(35)), Tonart)
        For i = 0 To Skala.Length - 1
            VZ(Skala(i).TonNr) = Skala(i).Vorzeichen
        Next
        ' The melody starts on the first scale tone; the minus one converts its tone number to the
        ' zero-based Position count.
        Position = Skala(0).TonNr - 1
        For T = 1 To 4
            For n = 1 To TPos(T, 1)
                ' Adding 14 keeps the Mod operand non-negative at the lowest Position of -2; Int
                ' floors, so Position -2 gives Tonhöhe 6 in Oktave -1 (a) and Position 10 gives
                ' Tonhöhe 4 in Oktave 1 (f'').
                Noten(T, n, 1).Tonhöhe = (Position + 14) Mod 7 + 1
                Noten(T, n, 1).Oktave = Int(Position / 7)
                ' Tonal melodies take the key's accidental for the tone; free-tonal ones get a
                ' random Vorzeichen value 0..2 per note.
                Noten(T, n, 1).Vorzeichen = IIf(frm_main.var_Melodie.Tonalität = 0, VZ(Noten(T, n, 1).Tonhöhe), Zufall.Next(3))
                Noten(T, n, 1).Farbe = Brushes.Black
                ' Steps, including 0 for a repeated note, are redrawn until the next Position
                ' stays within -2..10; the step drawn after the last note is never used.
                Do
                    Schritt = Zufall.Next(-Sprung, Sprung + 1)
                Loop Until Position + Schritt >= -2 And Position + Schritt <= 10
                Position += Schritt
            Next
        Next

        ' Abspielnoten: Haltebögen zusammengefasst, Dauer in Ticks
        midi_noten = Noten.Clone : midi_tpos = TPos.Clone
        Call Tondauern_Umwandeln(midi_noten, midi_tpos, midi_dauer)

        ' Notencontrol für die Eingabe unter dem Kopfbereich einfügen
        frm_main.pnl_mel_header.Location = New Point(12, frm_main.pnl_mel_header.Location.Y)
        frm_main.pnl_mel_header.Visible = True
        Notencontrol1 = New NotenControl
        ' The control sits directly below the header panel, overlapping it by one pixel, and takes
        ' its width.
        Notencontrol1.Location = New Point(12, frm_main.pnl_mel_header.Location.Y + frm_main.pnl_mel_header.Height - 1)
        Notencontrol1.Width = frm_main.pnl_mel_header.Width
        ' Receives the time signature and key drawn above; the header below reads the key name
        ' back through Get_Tonart.
        Notencontrol1.Daten_Laden(Taktart, Tonart, Tongeschlecht, False)
        frm_main.Controls.Add(Notencontrol1)

        ' Kopfbereich: der Sekundentakt schreibt in Rows(3), diese Zeile muss die vierte bleiben
        frm_main.grd_mel_anzeige.Rows.Clear()
        frm_main.grd_mel_anzeige.Rows.Add(Übersetzen(436), Übersetzen(434 + frm_main.var_Melodie.Tonalität), Übersetzen(437), frm_main.var_Melodie.Sprünge)
        frm_main.grd_mel_anzeige.Rows.Add(Übersetzen(438), frm_main.var_Melodie.Tempo, Übersetzen(44), frm_main.var_Melodie.Taktart & "/4")
        frm_main.grd_mel_anzeige.Rows.Add(Übersetzen(439), Notencontrol1.Get_Tonart, Übersetzen(440), Get_Anfangston_Melodie())
        frm_main.grd_mel_anzeige.Rows.Add(Übersetzen(441), "", Übersetzen(442), Pause.ToString & " " & Übersetzen(314))
        ' The maximum equals the pause so the countdown value written by each tick stays within
        ' range.
        frm_main.bar_mel_zeit.Maximum = Pause
        frm_main.bar_mel_zeit.Value = Pause

        ' Abspielen vorbereiten und starten: die erste Abspielung folgt nach einer Sekunde
        Aktuelle_Abspielung = 0
        Verbleibende_Zeit = 1
        tmr_abspielen.Interval = 1000
        ' MIDI output through MidiPlayer stays closed while the exercise plays through the
        ' MediaPlayer control and is reopened at the end of Melodie_Überprüfen; the menu stays
        ' disabled for the same span.
        Toub.Sound.Midi.MidiPlayer.CloseMidi()
        frm_main.mnu_main.Enabled = False
        Call mel_Starten()
    End Sub
    Public Sub Melodie_Überprüfen()
        Dim i_stimmen, i_takt, i_note, errors As Integer, punkte As Integer = 0, punkte_prozent As Integer
        ' Grading ends the countdown so no further playback starts while results are shown.
        tmr_abspielen.Enabled = False : tmr_abspielen.Stop()

        '-------------------------------------------------------------------------
        Dim TaktNoten(,,) As NotenControl.Noten_Info, TPos(,) As Integer
        ' The local TPos and Dauer_Genau shadow the module fields of the same names, so the
        ' solution stays untouched; Tondauern_Umwandeln still reads the module's Dauer_Genau table
        ' because it lies outside this scope.
        TaktNoten = Notencontrol1.TaktNoten.Clone : TPos = Notencontrol1.TPos.Clone
        Dim Dauer_Genau(4, 100, 2) As Double
        ' User ties are merged exactly like the solution's, so both sides compare merged notes;
        ' Lösung2 lists per merged note the original positions to colour. A tied quarter in slot 1
        ' plus an eighth in slot 2 become one 150-tick note with "1,2", and both slots get the
        ' same colour.
        Dim Lösung2(,,) As String = Tondauern_Umwandeln(TaktNoten, TPos, Dauer_Genau)

        ' i_stimmen walks the first array index, the bars as mel_Vorbereiten fills them, and
        ' i_takt the third, the voices.
        For i_stimmen = 1 To 4
            For i_takt = 1 To 2
                i_note = 0
                If TPos(i_stimmen, i_takt) > 0 Then
                    For i_note = 1 To TPos(i_stimmen, i_takt)
                        ' Comparison is by position: the n-th merged user note is checked against
                        ' the n-th merged solution note, so one missing note shifts every later
                        ' one out of line.
                        If frm_main.var_Melodie.Tonalität = 0 Then
                            ' Surplus user notes beyond the solution's count are marked red but
                            ' change neither errors nor punkte.
                            If midi_tpos(i_stimmen, i_takt) < i_note Then
                                Dim notenarray() As String = Lösung2(i_stimmen, i_note, i_takt).Split(",")
                                Dim i_note2 As Integer = 0
                                For i_note2 = 0 To notenarray.Length - 1
                                    Notencontrol1.TaktNoten(i_stimmen, Val(notenarray(i_note2)), i_takt).Farbe = Brushes.Red
                                Next
                            Else
                                ' Tonal mode needs the exact spelling: step, accidental and octave
                                ' must all match, and durations are compared after rounding to
                                ' whole ticks, which absorbs floating-point residue from summed
                                ' tied parts.
                                If TaktNoten(i_stimmen, i_note, i_takt).Tonhöhe <> midi_noten(i_stimmen, i_note, i_takt).Tonhöhe Or TaktNoten(i_stimmen, i_note, i_takt).Vorzeichen <> midi_noten(i_stimmen, i_note, i_takt).Vorzeichen Or TaktNoten(i_stimmen, i_note, i_takt).Oktave <> midi_noten(i_stimmen, i_note, i_takt).Oktave Or Math.Round(Dauer_Genau(i_stimmen, i_note, i_takt), 0) <> Math.Round(midi_dauer(i_stimmen, i_note, i_takt), 0) Then
                                    errors = errors + 1
                                    Dim notenarray() As String = Lösung2(i_stimmen, i_note, i_takt).Split(",")
                                    Dim i_note2 As Integer = 0
                                    For i_note2 = 0 To notenarray.Length - 1
                                        Notencontrol1.TaktNoten(i_stimmen, Val(notenarray(i_note2)), i_takt).Farbe = Brushes.Red
                                    Next
                                Else
                                    ' errors is raised for correct notes too: it counts compared
                                    ' solution notes and becomes the maximum score, not a count of
                                    ' mistakes.
                                    punkte = punkte + 1 : errors = errors + 1
                                    Dim notenarray() As String = Lösung2(i_stimmen, i_note, i_takt).Split(",")
                                    Dim i_note2 As Integer = 0
                                    For i_note2 = 0 To notenarray.Length - 1
                                        Notencontrol1.TaktNoten(i_stimmen, Val(notenarray(i_note2)), i_takt).Farbe = Brushes.Green
                                    Next
                                End If
                            End If
                        Else
                            If midi_tpos(i_stimmen, i_takt) < i_note Then
                                Dim notenarray() As String = Lösung2(i_stimmen, i_note, i_takt).Split(",")
                                Dim i_note2 As Integer = 0
                                For i_note2 = 0 To notenarray.Length - 1
                                    Notencontrol1.TaktNoten(i_stimmen, Val(notenarray(i_note2)), i_takt).Farbe = Brushes.Red
                                Next
                            Else
                                ' Free-tonal mode compares the resulting MIDI pitch, so different
                                ' spellings giving the same MIDI pitch count as equal.
                                If md_h1.Get_MIDI_Tonhöhe(TaktNoten(i_stimmen, i_note, i_takt).Oktave, TaktNoten(i_stimmen, i_note, i_takt).Tonhöhe, TaktNoten(i_stimmen, i_note, i_takt).Vorzeichen) <> md_h1.Get_MIDI_Tonhöhe(midi_noten(i_stimmen, i_note, i_takt).Oktave, midi_noten(i_stimmen, i_note, i_takt).Tonhöhe, midi_noten(i_stimmen, i_note, i_takt).Vorzeichen) Or Math.Round(Dauer_Genau(i_stimmen, i_note, i_takt), 0) <> Math.Round(midi_dauer(i_stimmen, i_note, i_takt), 0) Then
                                    errors = errors + 1
                                    Dim notenarray() As String = Lösung2(i_stimmen, i_note, i_takt).Split(",")
                                    Dim i_note2 As Integer = 0
                                    For i_note2 = 0 To notenarray.Length - 1
                                        Notencontrol1.TaktNoten(i_stimmen, Val(notenarray(i_note2)), i_takt).Farbe = Brushes.Red
                                    Next
                                Else
                                    punkte = punkte + 1 : errors = errors + 1
                                    Dim notenarray() As String = Lösung2(i_stimmen, i_note, i_takt).Split(",")
                                    Dim i_note2 As Integer = 0
                                    For i_note2 = 0 To notenarray.Length - 1
                                        Notencontrol1.TaktNoten(i_stimmen, Val(notenarray(i_note2)), i_takt).Farbe = Brushes.Green
                                    Next
                                End If
                            End If


                        End If
                    Next
                    ' Missing user notes add the shortfall, so errors ends as the solution's note
                    ' count for this bar and voice: solution 5, user 3 gives 3 + 2 = 5.
                    If midi_tpos(i_stimmen, i_takt) > TPos(i_stimmen, i_takt) Then
                        errors = errors + midi_tpos(i_stimmen, i_takt) - TPos(i_stimmen, i_takt)

                    End If
                Else
                    ' An empty bar and voice on the user's side counts every solution note there
                    ' as missed.
                    errors = errors + midi_tpos(i_stimmen, i_takt)
                End If
            Next
        Next
        '-------------------------------------------------------------------------
        Notencontrol1.Aktuelle_Stimme = 0
        Notencontrol1.btn_stimme_1.Enabled = False : Notencontrol1.btn_stimme_2.Enabled = False
        Notencontrol1.btn_ganze.Enabled = False : Notencontrol1.btn_halbe.Enabled = False
        Notencontrol1.btn_viertel.Enabled = False : Notencontrol1.btn_achtel.Enabled = False
        Notencontrol1.btn_sechzehntel.Enabled = False
        Notencontrol1.btn_triole.Enabled = False : Notencontrol1.btn_punktierung.Enabled = False
        Notencontrol1.btn_haltebogen.Enabled = False
        Notencontrol1.btn_b.Enabled = False : Notencontrol1.btn_kreuz.Enabled = False
        Notencontrol1.ToolStripButton10.Enabled = False : Notencontrol1.ToolStripButton11.Enabled = False
        frm_einzelstatistik.Aufgabentyp = 4
        frm_einzelstatistik.Gesamtpunkte = errors
        frm_einzelstatistik.Erreichte_Punkte = punkte
        ' Assigning to Integer rounds: 14 correct of 18 gives 100/18*14 = 77.78, stored as 78,
        ' which falls in the 75 band.
        punkte_prozent = 100 / errors * punkte
        If punkte_prozent = 100 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(430)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-cool.png")
        ElseIf punkte_prozent >= 75 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(431)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley.png")
        ElseIf punkte_prozent >= 50 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(432)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = Übersetzen(433)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-sad.png")
        End If
        ' After the modal dialog closes, the player is stopped, MIDI output reopened and the menu
        ' enabled again, undoing what mel_Vorbereiten set.
        frm_einzelstatistik.ShowDialog()
        frm_main.MediaPlayer.Ctlcontrols.stop()
        frm_main.MediaPlayer.close()
        Toub.Sound.Midi.MidiPlayer.OpenMidi()
        frm_main.mnu_main.Enabled = True
    End Sub
    ''' <summary>
    ''' Maps a duration code to its length in sixteenths: 1 gives 16, 2 gives 8, 3 gives 12, 4 gives
    ''' 4, 5 gives 6, 8 gives 2, 9 gives 3 and 16 gives 1; any other code gives 0.
    ''' </summary>
    Private Function Get_Sechzehntel(ByVal Dauer As Integer) As Integer
        Get_Sechzehntel = 0
        If Dauer = 1 Then Get_Sechzehntel = 16
        If Dauer = 2 Then Get_Sechzehntel = 8
        If Dauer = 3 Then Get_Sechzehntel = 12
        If Dauer = 4 Then Get_Sechzehntel = 4
        If Dauer = 5 Then Get_Sechzehntel = 6
        If Dauer = 8 Then Get_Sechzehntel = 2
        If Dauer = 9 Then Get_Sechzehntel = 3
        If Dauer = 16 Then Get_Sechzehntel = 1
    End Function
    ''' <summary>
    ''' Inverse of Get_Sechzehntel: lengths with no single note value (5, 7, 9-11, 13-15) give 0,
    ''' which the rhythm loop treats as a rejected draw.
    ''' </summary>
    Private Function Get_Inv_Sechzehntel(ByVal Dauer As Integer) As Integer
        Get_Inv_Sechzehntel = 0
        If Dauer = 1 Then Get_Inv_Sechzehntel = 16
        If Dauer = 2 Then Get_Inv_Sechzehntel = 8
        If Dauer = 3 Then Get_Inv_Sechzehntel = 9
        If Dauer = 4 Then Get_Inv_Sechzehntel = 4
        If Dauer = 6 Then Get_Inv_Sechzehntel = 5
        If Dauer = 8 Then Get_Inv_Sechzehntel = 2
        If Dauer = 12 Then Get_Inv_Sechzehntel = 3
        If Dauer = 16 Then Get_Inv_Sechzehntel = 1
    End Function
    Public Sub mel_Starten()
        tmr_abspielen.Start()
    End Sub
    ''' <summary>
    ''' Builds the tie-merged version of a note set: each output note is the first note of a tie
    ''' chain, with Dauer converted from code to ticks and ZD holding the exact summed duration.
    ''' bl_noten and bl_tpos are replaced on return, and the returned strings list per output note
    ''' the input positions it absorbed.
    ''' </summary>
    Private Function Tondauern_Umwandeln(ByRef bl_noten As NotenControl.Noten_Info(,,), ByRef bl_tpos As Integer(,), ByRef ZD As Double(,,)) As String(,,)
        Dim l As Integer, j As Integer
        Dim TaktNoten(4, 100, 2) As NotenControl.Noten_Info, Tpos(4, 2) As Integer
        Dim indextpos As Integer, i As Integer = 0
        Dim temp_string(4, 100, 2) As String
        For i = 1 To 4
            For indextpos = 1 To 2
                j = 0
                If bl_tpos(i, indextpos) > 0 Then
                    ' j is advanced inside the loop when tied notes are absorbed, so the For
                    ' continues after the last absorbed note instead of emitting it again.
                    For j = 1 To bl_tpos(i, indextpos)
                        Tpos(i, indextpos) += 1
                        TaktNoten(i, Tpos(i, indextpos), indextpos) = bl_noten(i, j, indextpos)
                        TaktNoten(i, Tpos(i, indextpos), indextpos).Dauer = Dauer(bl_noten(i, j, indextpos).Dauer)
                        ZD(i, Tpos(i, indextpos), indextpos) = Dauer_Genau(bl_noten(i, j, indextpos).Dauer)
                        l = Tpos(i, indextpos)
                        temp_string(i, Tpos(i, indextpos), indextpos) = j.ToString & ","
                        ' A tie on the last note of a bar is not followed, so chains never cross a
                        ' bar line; the chain stops at the first absorbed note without a tie. Tied
                        ' quarter, untied eighth, quarter gives two notes of 150 and 100 ticks
                        ' with "1,2" and "3".
                        If bl_noten(i, j, indextpos).Haltebogen = True And j < bl_tpos(i, indextpos) Then
                            Do
                                ' The merged note carries no tie itself.
                                TaktNoten(i, Tpos(i, indextpos), indextpos).Haltebogen = False
                                j = j + 1
                                TaktNoten(i, l, indextpos).Dauer = TaktNoten(i, l, indextpos).Dauer + Dauer(bl_noten(i, j, indextpos).Dauer)
                                ZD(i, Tpos(i, indextpos), indextpos) = ZD(i, Tpos(i, indextpos), indextpos) + Dauer_Genau(bl_noten(i, j, indextpos).Dauer)
                                temp_string(i, Tpos(i, indextpos), indextpos) = temp_string(i, Tpos(i, indextpos), indextpos) + j.ToString & ","
                            Loop Until bl_noten(i, j, indextpos).Haltebogen = False Or j = bl_tpos(i, indextpos)
                        End If
                        ' Drops the trailing comma.
                        temp_string(i, Tpos(i, indextpos), indextpos) = Microsoft.VisualBasic.Left(temp_string(i, Tpos(i, indextpos), indextpos), Len(temp_string(i, Tpos(i, indextpos), indextpos)) - 1)
                    Next
                End If
            Next
        Next
        ' Bar and voice index 0 are never filled, so row 0 of the returned counts is 0.
        bl_noten = TaktNoten.Clone : bl_tpos = Tpos.Clone
        Return temp_string
    End Function


    ''' <summary>
    ''' Drives the one-second countdown between playbacks; its Interval is set in mel_Vorbereiten.
    ''' </summary>
    Private WithEvents tmr_abspielen As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Pause is the waiting time in seconds from the settings, Verbleibende_Zeit the seconds left,
    ''' Aktuelle_Abspielung the number of the current playback within Reihenfolge.
    ''' </summary>
    Private Pause As Integer, Verbleibende_Zeit As Integer, Aktuelle_Abspielung As Integer, Vorzählen As Boolean, Kadenz As Boolean, Tempo As Integer
    Private Tonart As Integer, Tongeschlecht As Integer, Taktart As String, Temp_Datei As String
    ''' <summary>
    ''' Dauer and Dauer_Genau are indexed by duration code 1..18 and filled in mel_Vorbereiten;
    ''' midi_noten, midi_tpos and midi_dauer hold the tie-merged solution.
    ''' </summary>
    Private midi_tpos(,) As Integer, midi_noten(,,) As NotenControl.Noten_Info, Dauer_Genau(18) As Double, midi_dauer(4, 100, 2) As Double, Dauer(18) As Integer

    Private Sub tmr_abspielen_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr_abspielen.Tick
        ' Once every entry of Reihenfolge has been played, further ticks only stop the timer.
        If Aktuelle_Abspielung = frm_main.var_Melodie.Reihenfolge.Count Then tmr_abspielen.Stop() : Exit Sub
        Verbleibende_Zeit = Verbleibende_Zeit - 1
        ' The decrement comes before display, which is why the reload below uses Pause + 1: the
        ' next tick shows exactly Pause.
        frm_main.bar_mel_zeit.Value = Verbleibende_Zeit
        frm_main.grd_mel_anzeige.Rows(3).Cells(3).Value = Verbleibende_Zeit.ToString & " " & Übersetzen(314)
        If Verbleibende_Zeit = 0 Then
            Aktuelle_Abspielung = Aktuelle_Abspielung + 1
            Verbleibende_Zeit = frm_main.var_Melodie.Pause + 1
            ' Aktuelle_Abspielung is used directly as the index into Reihenfolge, running from 1
            ' to Count.
            frm_main.grd_mel_anzeige.Rows(3).Cells(1).Value = frm_main.var_Melodie.Reihenfolge(Aktuelle_Abspielung)
            frm_main.grd_mel_anzeige.Refresh()
            ' The timer stays halted while the file plays; only melodie_fortsetzen restarts it.
            tmr_abspielen.Stop() : MIDI_Abspielen()
            If Aktuelle_Abspielung = frm_main.var_Melodie.Reihenfolge.Count Then
                tmr_abspielen.Stop()
            End If
        End If
    End Sub
    Public Sub MIDI_Abspielen()
        Dim zeiten As Integer, ton As Integer, dauer_ende As Integer, Vorheriger_Ton As Byte
        ' One sequence of three tracks at Tempo ticks per quarter: track 1 plays voice 1, track 2
        ' voice 2, the third carries cadence tones and count-in clicks.
        Dim mtrack As New Toub.Sound.Midi.MidiSequence(1, Tempo)
        Dim tracks As Toub.Sound.Midi.MidiTrack = mtrack.AddTrack
        Dim tracks2 As Toub.Sound.Midi.MidiTrack = mtrack.AddTrack
        Dim metronome As Toub.Sound.Midi.MidiTrack = mtrack.AddTrack
        tracks.Events.Add(New Toub.Sound.Midi.ProgramChange(0, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
        tracks2.Events.Add(New Toub.Sound.Midi.ProgramChange(0, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
        metronome.Events.Add(New Toub.Sound.Midi.ProgramChange(0, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
        zeiten = 0 : Vorheriger_Ton = 0
        ' The name selects the bars ton to dauer_ende: a single bar, two adjacent bars, or 1 to 4.
        ' If no name matches, both stay 0; row 0 of midi_tpos is empty, so only the closing events
        ' are written.
        Dim Abspielung_Name As String = LCase(frm_main.var_Melodie.Reihenfolge(Aktuelle_Abspielung))
        If Abspielung_Name = Übersetzen(443) Then
            ton = 1 : dauer_ende = 1
        End If
        If Abspielung_Name = Übersetzen(447) Then
            ton = 1 : dauer_ende = 2
        End If
        If Abspielung_Name = Übersetzen(444) Then
            ton = 2 : dauer_ende = 2
        End If
        If Abspielung_Name = Übersetzen(448) Then
            ton = 2 : dauer_ende = 3
        End If
        If Abspielung_Name = Übersetzen(445) Then
            ton = 3 : dauer_ende = 3
        End If
        If Abspielung_Name = Übersetzen(449) Then
            ton = 3 : dauer_ende = 4
        End If
        If Abspielung_Name = Übersetzen(446) Then
            ton = 4 : dauer_ende = 4
        End If
        If Abspielung_Name = Übersetzen(450) Then
            ton = 1 : dauer_ende = 4
        End If
        '-----------------------------------------------------
        If Kadenz = True And Aktuelle_Abspielung = 1 Then 'Kadenztöne
            Dim ismoll As Boolean = False
            If Tongeschlecht = 1 Then ismoll = True
            Dim Tonika As Ton_Info(), Subdom As Ton_Info(), Dom As Ton_Info()
            If ismoll = True Then
                Tonika = md_harmonie.Funktions_Töne("t", "", Tonart, True)
            Else
                Tonika = md_harmonie.Funktions_Töne("T", "", Tonart, False)
            End If
            If ismoll = True Then
                Subdom = md_harmonie.Funktions_Töne("s", "", Tonart, True)
            Else
                Subdom = md_harmonie.Funktions_Töne("S", "", Tonart, False)
            End If
            If ismoll = True Then
                Dom = md_harmonie.Funktions_Töne("D", "", Tonart, True)
            Else
                Dom = md_harmonie.Funktions_Töne("D", "", Tonart, False)
            End If
            ' The first delta of 100 ticks delays the cadence by a quarter; the low NoteOn at
            ' delta 0 sounds together with the chord.
            tracks.Events.Add(New Toub.Sound.Midi.NoteOn(100, 0, Get_MIDI_Tonhöhe(0, Tonika(0).TonNr, Tonika(0).Vorzeichen), 127))
            tracks2.Events.Add(New Toub.Sound.Midi.NoteOn(100, 0, Get_MIDI_Tonhöhe(0, Tonika(1).TonNr, Tonika(1).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOn(100, 0, Get_MIDI_Tonhöhe(0, Tonika(2).TonNr, Tonika(2).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(-2, Tonika(0).TonNr, Tonika(0).Vorzeichen), 127))

            tracks.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(2), 0, Get_MIDI_Tonhöhe(0, Tonika(0).TonNr, Tonika(0).Vorzeichen), 127))
            tracks2.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(2), 0, Get_MIDI_Tonhöhe(0, Tonika(1).TonNr, Tonika(1).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(2), 0, Get_MIDI_Tonhöhe(0, Tonika(2).TonNr, Tonika(2).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOff(0, 0, Get_MIDI_Tonhöhe(-2, Tonika(0).TonNr, Tonika(0).Vorzeichen), 127))

            tracks.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(0, Subdom(0).TonNr, Subdom(0).Vorzeichen), 127))
            tracks2.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(0, Subdom(1).TonNr, Subdom(1).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(0, Subdom(2).TonNr, Subdom(2).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(-2, Subdom(0).TonNr, Subdom(0).Vorzeichen), 127))

            tracks.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(2), 0, Get_MIDI_Tonhöhe(0, Subdom(0).TonNr, Subdom(0).Vorzeichen), 127))
            tracks2.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(2), 0, Get_MIDI_Tonhöhe(0, Subdom(1).TonNr, Subdom(1).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(2), 0, Get_MIDI_Tonhöhe(0, Subdom(2).TonNr, Subdom(2).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOff(0, 0, Get_MIDI_Tonhöhe(-2, Subdom(0).TonNr, Subdom(0).Vorzeichen), 127))

            tracks.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(0, Dom(0).TonNr, Dom(0).Vorzeichen), 127))
            tracks2.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(0, Dom(1).TonNr, Dom(1).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(0, Dom(2).TonNr, Dom(2).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(-2, Dom(0).TonNr, Dom(0).Vorzeichen), 127))

            tracks.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(2), 0, Get_MIDI_Tonhöhe(0, Dom(0).TonNr, Dom(0).Vorzeichen), 127))
            tracks2.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(2), 0, Get_MIDI_Tonhöhe(0, Dom(1).TonNr, Dom(1).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(2), 0, Get_MIDI_Tonhöhe(0, Dom(2).TonNr, Dom(2).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOff(0, 0, Get_MIDI_Tonhöhe(-2, Dom(0).TonNr, Dom(0).Vorzeichen), 127))

            tracks.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(0, Tonika(0).TonNr, Tonika(0).Vorzeichen), 127))
            tracks2.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(0, Tonika(1).TonNr, Tonika(1).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(0, Tonika(2).TonNr, Tonika(2).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(-2, Tonika(0).TonNr, Tonika(0).Vorzeichen), 127))

            tracks.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(1), 0, Get_MIDI_Tonhöhe(0, Tonika(0).TonNr, Tonika(0).Vorzeichen), 127))
            tracks2.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(1), 0, Get_MIDI_Tonhöhe(0, Tonika(1).TonNr, Tonika(1).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(1), 0, Get_MIDI_Tonhöhe(0, Tonika(2).TonNr, Tonika(2).Vorzeichen), 127))
            metronome.Events.Add(New Toub.Sound.Midi.NoteOff(0, 0, Get_MIDI_Tonhöhe(-2, Tonika(0).TonNr, Tonika(0).Vorzeichen), 127))

            ' These program changes act as timed filler: their one-quarter delta leaves a rest
            ' between cadence and melody on every track.
            tracks.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4), 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
            tracks2.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4), 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
            metronome.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4), 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
        End If

        ' Count-in happens only before the first playback and only for 3 or 4 beats; other Taktart
        ' values get none.
        If Vorzählen = True And Aktuelle_Abspielung = 1 Then
            If frm_main.var_Melodie.Taktart = "4" Then
                metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))   'metronom
                metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                ' The program change delays tracks 1 and 2 by the length of the clicks so the
                ' melody starts after the count-in; after a cadence the delays add up.
                tracks.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4) * 4, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
                tracks2.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4) * 4, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
            ElseIf frm_main.var_Melodie.Taktart = "3" Then
                metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))   'metronome
                metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                metronome.Events.Add(New Toub.Sound.Midi.NoteOn(0, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                metronome.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                tracks.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4) * 3, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
                tracks2.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4) * 3, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
            End If
        End If
        '------------------------------------------------------------------------------------------------
        Dim A As Integer, B As Integer
        ' Each note is written as a NoteOff of the previous pitch after the previous duration,
        ' then a NoteOn at delta 0; for the first note this is an off for pitch 0 at delta 0 since
        ' nothing sounds yet.
        Dim Vorherige_Dauer As Integer
        For A = ton To dauer_ende
            B = 0
            If midi_tpos(A, 1) > 0 Then
                For B = 1 To midi_tpos(A, 1)
                    Vorherige_Dauer = zeiten
                    ' Dauer is already in ticks here because Tondauern_Umwandeln converted it.
                    zeiten = midi_noten(A, B, 1).Dauer
                    tracks.Events.Add(New Toub.Sound.Midi.NoteOff(Vorherige_Dauer, 0, Vorheriger_Ton, 127))
                    tracks.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(midi_noten(A, B, 1).Oktave, midi_noten(A, B, 1).Tonhöhe, midi_noten(A, B, 1).Vorzeichen), 127))
                    Vorheriger_Ton = Get_MIDI_Tonhöhe(midi_noten(A, B, 1).Oktave, midi_noten(A, B, 1).Tonhöhe, midi_noten(A, B, 1).Vorzeichen)
                Next
            End If
        Next
        ' Ends the last note after its duration, then a silent NoteOn/NoteOff pair adds a quarter
        ' of tail before the end-of-track marker.
        tracks.Events.Add(New Toub.Sound.Midi.NoteOff(zeiten, 0, Vorheriger_Ton, 0))
        tracks.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Vorheriger_Ton, 0))
        tracks.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), 0, Vorheriger_Ton, 0))
        tracks.Events.Add(New Toub.Sound.Midi.EndOfTrack(5000))
        ' Voice 2 restarts its own delta chain; mel_Vorbereiten fills only voice 1, so for
        ' generated melodies this loop writes no notes.
        Vorherige_Dauer = 0 : zeiten = 0 : Vorheriger_Ton = 0
        For A = ton To dauer_ende
            B = 0
            If midi_tpos(A, 2) > 0 Then
                For B = 1 To midi_tpos(A, 2)
                    Vorherige_Dauer = zeiten
                    zeiten = midi_noten(A, B, 2).Dauer
                    tracks2.Events.Add(New Toub.Sound.Midi.NoteOff(Vorherige_Dauer, 0, Vorheriger_Ton, 127))
                    tracks2.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Get_MIDI_Tonhöhe(midi_noten(A, B, 2).Oktave, midi_noten(A, B, 2).Tonhöhe, midi_noten(A, B, 2).Vorzeichen), 127))
                    Vorheriger_Ton = Get_MIDI_Tonhöhe(midi_noten(A, B, 2).Oktave, midi_noten(A, B, 2).Tonhöhe, midi_noten(A, B, 2).Vorzeichen)
                Next
            End If
        Next
        tracks2.Events.Add(New Toub.Sound.Midi.NoteOff(zeiten, 0, Vorheriger_Ton, 0))
        tracks2.Events.Add(New Toub.Sound.Midi.NoteOn(0, 0, Vorheriger_Ton, 0))
        tracks2.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), 0, Vorheriger_Ton, 0))
        tracks2.Events.Add(New Toub.Sound.Midi.EndOfTrack(5000))

        metronome.Events.Add(New Toub.Sound.Midi.EndOfTrack(5000))
        ' The same temporary file name is reused for every playback; melodie_fortsetzen deletes
        ' it.
        Temp_Datei = Pfad_TEMP & "msl_midi.mid"
        mtrack.Save(Temp_Datei)
        frm_main.MediaPlayer.currentPlaylist.clear()
        frm_main.MediaPlayer.currentPlaylist.appendItem(frm_main.MediaPlayer.newMedia(Temp_Datei))
        frm_main.MediaPlayer.Ctlcontrols.play()
    End Sub
    ''' <summary>
    ''' Resumes the countdown unless the last playback has finished, and closes the player before
    ''' deleting the temporary MIDI file.
    ''' </summary>
    Public Sub melodie_fortsetzen()
        If Aktuelle_Abspielung <> frm_main.var_Melodie.Reihenfolge.Count Then
            tmr_abspielen.Start()
        End If
        frm_main.MediaPlayer.close()
        If System.IO.File.Exists(Temp_Datei) Then System.IO.File.Delete(Temp_Datei)
    End Sub
End Module
