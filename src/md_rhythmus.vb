''' <summary>
''' Runs a rhythm dictation. Rhythmus_Vorbereiten fills four measures of voice 2 with random note
''' values, keeps a tie-merged copy with tick lengths for playback and checking, builds the input
''' NotenControl and starts a one-second countdown timer. Each time the countdown reaches zero, the
''' tick handler stops the timer and calls MIDI_Abspielen, which writes the requested measures to a
''' temporary MIDI file and plays it in the form's media player; rhythmus_fortsetzen restarts the
''' countdown and deletes that file. Rhythmus_Überprüfen needs a prior Rhythmus_Vorbereiten. It
''' merges the user's tied notes the same way, compares lengths position by position, colours the
''' entered notes and shows the score dialog.
''' </summary>
Module md_rhythmus

    'Konstanten für Rhythmusdiktate
    Dim Noten(4, 100, 2) As NotenControl.Noten_Info 'Noten im Takt und in der Stimme
    ''' <summary>
    ''' TPos(measure, voice) is the number of filled note slots, which is also the index of the last
    ''' note written.
    ''' </summary>
    Dim TPos(4, 2) As Integer 'Tpos
    ''' <summary>
    ''' Fixed temp path that each playback overwrites; rhythmus_fortsetzen deletes it.
    ''' </summary>
    Dim Temp_Datei As String



    Dim Notencontrol1 As NotenControl
    ''' <summary>
    ''' Counts down the pause between playbacks; it is stopped while a file plays and restarted only
    ''' by rhythm_fortsetzen or rhy_Starten.
    ''' </summary>
    Dim WithEvents tmr_abspielen As New Windows.Forms.Timer()
    Dim Pause As Integer
    ''' <summary>
    ''' Seconds left until the next playback; the progress bar and grid row 2 show it.
    ''' </summary>
    Dim Verbleibende_Zeit As Integer
    ''' <summary>
    ''' Number of playbacks already started; the tick handler uses it as the index into Reihenfolge.
    ''' </summary>
    Dim Aktuelle_Abspielung As Integer

    Dim Vorzählen As Boolean
    Dim Tonart As Integer
    Dim Tongeschlecht As Integer
    Dim Taktart As String
    ''' <summary>
    ''' Tie-merged versions of TPos and Noten for playback, with Dauer converted from note code to
    ''' ticks by Tondauern_Umwandeln.
    ''' </summary>
    Dim midi_tpos(,) As Integer
    Dim midi_noten(,,) As NotenControl.Noten_Info
    ''' <summary>
    ''' Both tables are indexed by note code and hold ticks with quarter = 100; codes without a
    ''' mapping stay 0.
    ''' </summary>
    Dim Dauer(18) As Integer
    Dim Dauer_Genau(18) As Double
    ''' <summary>
    ''' Exact (unrounded) tick length of each merged generated note, used as the reference in
    ''' Rhythmus_Überprüfen.
    ''' </summary>
    Dim midi_dauer(4, 100, 2) As Double
    ''' <summary>
    ''' Hands out clones of the generated arrays before tie merging, so callers get note codes
    ''' rather than ticks.
    ''' </summary>
    Public Sub Rhythmus_Lösungsübergabe(ByRef o_TPos(,) As Integer, ByRef o_TaktNoten(,,) As NotenControl.Noten_Info)
        o_TPos = TPos.Clone
        o_TaktNoten = Noten.Clone()

    End Sub
    ''' <summary>
    ''' Rhythmus_Vorbereiten adds a new input control each time, so this removes and releases the
    ''' previous one.
    ''' </summary>
    Public Sub Rhythmus_zurücksetzen()
        frm_main.Controls.Remove(Notencontrol1)
        If Notencontrol1 IsNot Nothing Then Notencontrol1.Dispose()
        Notencontrol1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads the settings from frm_main.var_Rhythmus, generates the rhythm, builds the header grid
    ''' and input control, then starts the countdown to the first playback.
    ''' </summary>
    Public Sub Rhythmus_Vorbereiten()
        Dim Zufall As New Random
        Dim Rest As Integer, Länge As Integer, Einheit As Integer

        Pause = frm_main.var_Rhythmus.Pause
        Vorzählen = frm_main.var_Rhythmus.Vorzählen
        ' Appends the denominator, e.g. setting "3" gives "34", the form Daten_Laden receives.
        Taktart = frm_main.var_Rhythmus.Taktart & "4"
        Tonart = 0
        Tongeschlecht = 0

        'Notenwerte in MIDI-Ticks (Viertel = 100), Triolen genau und gerundet
        For i = 1 To 18
            ' Sixteenths times 25, e.g. code 5 (dotted quarter) = 6 * 25 = 150 ticks; codes with
            ' no mapping get 0.
            Dauer_Genau(i) = Get_Sechzehntel(i) * 25
            ' Triplet codes take two thirds of the base value two codes lower: code 10 = 2 * 25 *
            ' 2 / 3 = 33.33 ticks, code 6 = 66.67, code 18 = 16.67.
            If i = 6 Or i = 10 Or i = 18 Then Dauer_Genau(i) = Get_Sechzehntel(i - 2) * 25 * 2 / 3
            ' Rounding leaves three triplet eighths at 99 ticks instead of 100, which is why
            ' checking compares the exact Dauer_Genau sums.
            Dauer(i) = CInt(Dauer_Genau(i))
        Next

        'Tempo = Ticks je Viertel der MIDI-Datei (100 = 120 Viertel pro Minute)
        Tempo = 75
        ' Default 75 ticks per quarter gives 90 quarters per minute by the scale above; these
        ' options give 60, 120 or a random value.
        If frm_main.var_Rhythmus.Tempo = Übersetzen(58) Then Tempo = 50
        If frm_main.var_Rhythmus.Tempo = Übersetzen(60) Then Tempo = 100
        ' Random.Next excludes the upper bound, so these give 50-75 and 75-100.
        If frm_main.var_Rhythmus.Tempo = Übersetzen(61) Then Tempo = Zufall.Next(50, 76)
        If frm_main.var_Rhythmus.Tempo = Übersetzen(62) Then Tempo = Zufall.Next(75, 101)

        'Kleinster Notenwert in Sechzehnteln: 1-3 Viertel, 4-7 Achtel, 8-10 Sechzehntel
        Einheit = 4
        If frm_main.var_Rhythmus.Schwierigkeitsgrad >= 4 Then Einheit = 2
        If frm_main.var_Rhythmus.Schwierigkeitsgrad >= 8 Then Einheit = 1

        'Rhythmus erzeugen: jeder Takt wird in der 2. Stimme mit zufälligen Notenwerten gefüllt
        Noten = New NotenControl.Noten_Info(4, 100, 2) {}
        TPos = New Integer(4, 2) {}
        For T = 1 To 4
            ' Measure length in sixteenths, e.g. Taktart "3" gives 12.
            Rest = Val(frm_main.var_Rhythmus.Taktart) * 4
            Do While Rest > 0
                ' Any length from 1 to the remaining space is drawn; lengths that fail both
                ' branches below are redrawn.
                Länge = Zufall.Next(1, Rest + 1)
                'ab Schwierigkeitsgrad 6 auf einer Zählzeit gelegentlich eine Achteltriole
                If frm_main.var_Rhythmus.Schwierigkeitsgrad >= 6 And Rest Mod 4 = 0 And Zufall.Next(6) = 0 Then
                    ' A group is three code-10 triplet eighths filling exactly one beat (4
                    ' sixteenths).
                    For n = 1 To 3
                        TPos(T, 2) += 1
                        Noten(T, TPos(T, 2), 2).Dauer = 10
                        ' Only the first note of the group carries the Triole flag.
                        Noten(T, TPos(T, 2), 2).Triole = (n = 1)
                        Noten(T, TPos(T, 2), 2).Tonhöhe = 7
                        Noten(T, TPos(T, 2), 2).Farbe = Brushes.Black
                    Next
                    Rest -= 4
                ElseIf Länge Mod Einheit = 0 And Get_Inv_Sechzehntel(Länge) <> 0 Then
                    TPos(T, 2) += 1
                    Noten(T, TPos(T, 2), 2).Dauer = Get_Inv_Sechzehntel(Länge)
                    Noten(T, TPos(T, 2), 2).Tonhöhe = 7
                    Noten(T, TPos(T, 2), 2).Farbe = Brushes.Black
                    Rest -= Länge
                End If
            Loop
        Next

        'Abspielnoten: Haltebögen zusammengefasst, Dauer in Ticks
        midi_noten = Noten.Clone
        midi_tpos = TPos.Clone
        ' Replaces midi_noten and midi_tpos with their tie-merged forms and fills midi_dauer.
        Tondauern_Umwandeln(midi_noten, midi_tpos, midi_dauer)

        'Kopfbereich anzeigen
        frm_main.pnl_rhythmus_header.Location = New Point(12, frm_main.pnl_rhythmus_header.Location.Y)
        frm_main.pnl_rhythmus_header.Visible = True
        frm_main.grd_rhy_anzeige.Rows.Clear()
        ' First row shows the time signature and the tempo setting.
        frm_main.grd_rhy_anzeige.Rows.Add(Übersetzen(44), frm_main.var_Rhythmus.Taktart & "/4", Übersetzen(438), frm_main.var_Rhythmus.Tempo)
        'der Sekundentakt schreibt in Rows(1): diese Zeile muss die zweite bleiben
        frm_main.grd_rhy_anzeige.Rows.Add(Übersetzen(441), "", Übersetzen(442), Pause.ToString & " " & Übersetzen(314))
        ' Progress bar counts down from the pause length in seconds.
        frm_main.bar_rhy.Maximum = Pause
        frm_main.bar_rhy.Value = Pause

        'Notencontrol für die Eingabe unter dem Kopfbereich einfügen
        Notencontrol1 = New NotenControl
        ' The control sits one pixel over the header's bottom edge, at the same left position and
        ' width.
        Notencontrol1.Location = New Point(12, frm_main.pnl_rhythmus_header.Location.Y + frm_main.pnl_rhythmus_header.Height - 1)
        Notencontrol1.Width = frm_main.pnl_rhythmus_header.Width
        Notencontrol1.Daten_Laden(Taktart, Tonart, Tongeschlecht, False, True)
        frm_main.Controls.Add(Notencontrol1)

        'Abspielen vorbereiten und starten: die erste Abspielung folgt nach einer Sekunde
        Aktuelle_Abspielung = 0
        ' 1 so that the first tick, one second after the start, reaches zero and plays.
        Verbleibende_Zeit = 1
        tmr_abspielen.Interval = 1000
        ' The Toub MIDI output is released here; Rhythmus_Überprüfen reopens it after the score
        ' dialog.
        Toub.Sound.Midi.MidiPlayer.CloseMidi()
        frm_main.mnu_main.Enabled = False
        ' The main menu stays disabled until Rhythmus_Überprüfen finishes.
        rhy_Starten()
    End Sub

    ''' <summary>
    ''' Scoring covers voice 2 only. Each merged user note is compared with the generated note at
    ''' the same position, so one wrong length shifts nothing but can make later notes mismatch by
    ''' position.
    ''' </summary>
    Public Sub Rhythmus_Überprüfen()
        tmr_abspielen.Enabled = False
        tmr_abspielen.Stop()

        Dim Gesamtpunkte As Integer
        Gesamtpunkte = 0
        ' Works on clones because Tondauern_Umwandeln replaces its ByRef arrays with merged ones;
        ' the colours are written back to the control's own TaktNoten.
        Dim Tempnoten(,,) As NotenControl.Noten_Info = Notencontrol1.TaktNoten.Clone
        Dim Temptpos(,) As Integer = Notencontrol1.TPos.Clone
        Dim ZD(4, 100, 2) As Double
        ' Dauer_String maps each merged user note to its original note indices, e.g. "2,3" for a
        ' quarter tied to an eighth.
        Dim Dauer_String(,,) As String = Tondauern_Umwandeln(Tempnoten, Temptpos, ZD)
        Dim ZL As Integer = 0
        For i = 1 To 4
            Dim a As Integer = 0
            ' Checks the user's count for this measure; an empty measure skips to adding the full
            ' generated count as missed points.
            If Temptpos(i, 2) > 0 Then
                For n = 1 To Temptpos(i, 2)
                    ' Extra user notes beyond the generated count are marked red but add no
                    ' points.
                    If n > midi_tpos(i, 2) Then
                        Dim tmp() As String = Dauer_String(i, n, 2).Split(",")
                        For T = 0 To tmp.Length - 1
                            Notencontrol1.TaktNoten(i, Val(tmp(T)), 2).Farbe = Brushes.Red
                        Next
                    Else
                        'Zählzeit richtig=?
                        If Math.Round(ZD(i, n, 2), 0) <> Math.Round(midi_dauer(i, n, 2), 0) Then
                            ' A wrong length still counts toward the possible total.
                            Gesamtpunkte += 1
                            'Alle Noten suchen, die dieser Zählzeit angehören und rot färben
                            Dim tmp() As String = Dauer_String(i, n, 2).Split(",")
                            For T = 0 To tmp.Length - 1
                                Notencontrol1.TaktNoten(i, Val(tmp(T)), 2).Farbe = Brushes.Red
                            Next
                        Else
                            ' ZL counts matches. Gesamtpunkte ends as the generated note count,
                            ' because each position up to the shorter count adds 1 and the
                            ' shortfall is added below.
                            ZL += 1
                            Gesamtpunkte += 1
                            Dim tmp() As String = Dauer_String(i, n, 2).Split(",")
                            For T = 0 To tmp.Length - 1
                                Notencontrol1.TaktNoten(i, Val(tmp(T)), 2).Farbe = Brushes.Green
                            Next
                        End If
                    End If

                Next
                ' Generated notes the user did not enter are added as missed points.
                If midi_tpos(i, 2) > Temptpos(i, 2) Then Gesamtpunkte += midi_tpos(i, 2) - Temptpos(i, 2)

            Else
                ' The generated count is always at least 1 per measure, so Gesamtpunkte is never 0
                ' here.
                Gesamtpunkte += midi_tpos(i, 2)
            End If

        Next
        ' Editing is locked after checking: no voice is selected and every toolbar button is
        ' disabled.
        Notencontrol1.Aktuelle_Stimme = 0
        'Alle Buttons ausschalten
        Notencontrol1.btn_stimme_1.Enabled = False
        Notencontrol1.btn_stimme_2.Enabled = False
        Notencontrol1.btn_ganze.Enabled = False
        Notencontrol1.btn_halbe.Enabled = False
        Notencontrol1.btn_viertel.Enabled = False
        Notencontrol1.btn_achtel.Enabled = False
        Notencontrol1.btn_sechzehntel.Enabled = False
        Notencontrol1.btn_triole.Enabled = False
        Notencontrol1.btn_punktierung.Enabled = False
        Notencontrol1.btn_haltebogen.Enabled = False
        Notencontrol1.btn_b.Enabled = False
        Notencontrol1.btn_kreuz.Enabled = False
        Notencontrol1.ToolStripButton10.Enabled = False
        Notencontrol1.ToolStripButton11.Enabled = False


        Dim Prozent As Integer
        frm_einzelstatistik.Aufgabentyp = 19
        frm_einzelstatistik.Gesamtpunkte = Gesamtpunkte
        frm_einzelstatistik.Erreichte_Punkte = ZL
        ' Computed as Double and rounded into Integer, e.g. 3 of 4 correct = 75, the second band;
        ' 2 of 3 = 66.67 becomes 67, the third band.
        Prozent = 100 / Gesamtpunkte * ZL
        If Prozent = 100 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(456)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")
        ElseIf Prozent >= 75 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(457)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")
        ElseIf Prozent >= 50 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(458)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = Übersetzen(459)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")
        End If


        ' Modal, so media player and MIDI cleanup run only after the dialog closes.
        frm_einzelstatistik.ShowDialog()

        frm_main.MediaPlayer.Ctlcontrols.stop()
        frm_main.MediaPlayer.close()
        ' Reopens the MIDI output closed in Rhythmus_Vorbereiten and unlocks the menu.
        Toub.Sound.Midi.MidiPlayer.OpenMidi()
        frm_main.mnu_main.Enabled = True

    End Sub

#Region "Diverse Funktionen"
    ''' <summary>
    ''' Note code to sixteenths, e.g. 3 (dotted half) = 12; triplet codes and any unknown code
    ''' return 0.
    ''' </summary>
    Private Function Get_Sechzehntel(ByVal Dauer As Integer) As Integer
        Dim Rueckgabe As Integer = 0
        If Dauer = 1 Then Rueckgabe = 16 '16
        If Dauer = 2 Then Rueckgabe = 8 '8
        If Dauer = 3 Then Rueckgabe = 12 '12
        If Dauer = 4 Then Rueckgabe = 4
        If Dauer = 5 Then Rueckgabe = 6 '6
        If Dauer = 8 Then Rueckgabe = 2 '2
        If Dauer = 9 Then Rueckgabe = 3 '3
        If Dauer = 16 Then Rueckgabe = 1 '1
        Return Rueckgabe
    End Function
    ''' <summary>
    ''' Reverse of Get_Sechzehntel: sixteenths to note code, e.g. 6 = 5 (dotted quarter). Lengths
    ''' with no single note value, such as 5 or 7, return 0, which the generator rejects.
    ''' </summary>
    Private Function Get_Inv_Sechzehntel(ByVal Dauer As Integer) As Integer
        Dim Rueckgabe As Integer = 0
        If Dauer = 1 Then Rueckgabe = 16 '16
        If Dauer = 2 Then Rueckgabe = 8 '8
        If Dauer = 3 Then Rueckgabe = 9
        If Dauer = 4 Then Rueckgabe = 4
        If Dauer = 6 Then Rueckgabe = 5
        If Dauer = 8 Then Rueckgabe = 2 '2
        If Dauer = 12 Then Rueckgabe = 3 '3
        If Dauer = 16 Then Rueckgabe = 1 '1
        Return Rueckgabe
    End Function
    ''' <summary>
    ''' Merges each chain of tied notes into one note. Dauer becomes rounded ticks, ZD gets exact
    ''' ticks, and the returned strings list the original indices, e.g. quarter tied to eighth gives
    ''' 100 + 50 = 150 ticks and "1,2". bl_noten and bl_tpos are replaced by the merged arrays; ZD
    ''' must already be sized (4, 100, 2).
    ''' </summary>
    Private Function Tondauern_Umwandeln(ByRef bl_noten(,,) As NotenControl.Noten_Info, ByRef bl_tpos(,) As Integer, ByRef ZD(,,) As Double) As String(,,)
        Dim Tempnoten(4, 100, 2) As NotenControl.Noten_Info
        Dim temptpos(4, 2) As Integer
        Dim Kontrolldauer As Integer = 0
        Dim Ergebnis(,,) As String = New String(4, 100, 2) {}
        For M = 1 To 4
            For S = 1 To 2
                Dim i As Integer = 0
                If bl_tpos(M, S) > 0 Then
                    For N = 1 To bl_tpos(M, S)
                        temptpos(M, S) += 1
                        Tempnoten(M, temptpos(M, S), S) = bl_noten(M, N, S)
                        ' Converts the copied note's code to rounded ticks via the Dauer table.
                        Tempnoten(M, temptpos(M, S), S).Dauer = Dauer(Tempnoten(M, temptpos(M, S), S).Dauer)
                        ' Exact ticks come from the original note, since the copy's Dauer was just
                        ' overwritten.
                        ZD(M, temptpos(M, S), S) = Dauer_Genau(bl_noten(M, N, S).Dauer)
                        Kontrolldauer = temptpos(M, S)
                        Ergebnis(M, temptpos(M, S), S) = N.ToString & ","
                        ' The tie flag is only followed when another note exists in the measure,
                        ' so a tie on the last note is ignored.
                        If bl_noten(M, N, S).Haltebogen And N < bl_tpos(M, S) Then 'Wenn Haltebogen dann weitersuchen, bis die erste Note ohne Haltebogen gefunden wird
                            Do
                                Tempnoten(M, temptpos(M, S), S).Haltebogen = False
                                ' Advancing the For variable inside the loop makes the outer For
                                ' skip notes already merged.
                                N += 1
                                ' Kontrolldauer holds the merged note's slot, so each tied note's
                                ' ticks are added to it.
                                Tempnoten(M, Kontrolldauer, S).Dauer += Dauer(bl_noten(M, N, S).Dauer) 'Dauer addieren
                                ZD(M, temptpos(M, S), S) = ZD(M, temptpos(M, S), S) + Dauer_Genau(bl_noten(M, N, S).Dauer)
                                Ergebnis(M, temptpos(M, S), S) = Ergebnis(M, temptpos(M, S), S) & N.ToString & ","
                            Loop Until (bl_noten(M, N, S).Haltebogen = False) Or (N = bl_tpos(M, S))
                        End If
                        ' Removes the trailing comma left after the last index.
                        Ergebnis(M, temptpos(M, S), S) = Left(Ergebnis(M, temptpos(M, S), S), Len(Ergebnis(M, temptpos(M, S), S)) - 1)

                    Next
                End If

            Next
        Next
        ' Swaps in the merged arrays through ByRef, so callers that need the originals must pass
        ' clones.
        bl_noten = Tempnoten.Clone
        bl_tpos = temptpos.Clone
        Tondauern_Umwandeln = Ergebnis

    End Function
#End Region


#Region "Wiedergeben"
    ''' <summary>
    ''' Also used to resume the countdown from outside.
    ''' </summary>
    Public Sub rhy_Starten()
        tmr_abspielen.Start()
    End Sub
    ''' <summary>
    ''' Runs each second: counts down the pause and at zero starts the next playback from
    ''' Reihenfolge.
    ''' </summary>
    Private Sub tmr_abspielen_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_abspielen.Tick
        ' All playbacks are done, so the timer stops without updating the display.
        If Aktuelle_Abspielung = frm_main.var_Rhythmus.Reihenfolge.Count Then
            tmr_abspielen.Stop()
            Exit Sub
        End If
        ' Grid row 2, column 4 holds the seconds text, so the second header row must exist.
        Verbleibende_Zeit -= 1
        frm_main.bar_rhy.Value = Verbleibende_Zeit
        frm_main.grd_rhy_anzeige.Rows(1).Cells(3).Value = Verbleibende_Zeit.ToString & " " & Übersetzen(314)
        If Verbleibende_Zeit = 0 Then
            Aktuelle_Abspielung += 1
            ' Pause + 1 because the first tick after resuming subtracts 1, so the bar starts at
            ' its maximum Pause.
            Verbleibende_Zeit = frm_main.var_Rhythmus.Pause + 1
            frm_main.grd_rhy_anzeige.Rows(1).Cells(1).Value = frm_main.var_Rhythmus.Reihenfolge(Aktuelle_Abspielung)
            frm_main.grd_rhy_anzeige.Refresh()
            ' The timer stays stopped while the file plays; rhythmus_fortsetzen restarts it.
            tmr_abspielen.Stop()
            MIDI_Abspielen()
            If Aktuelle_Abspielung = frm_main.var_Rhythmus.Reihenfolge.Count Then tmr_abspielen.Stop()
        End If
    End Sub

    ''' <summary>
    ''' MIDI ticks per quarter, used as the sequence division; Rhythmus_Vorbereiten sets it before
    ''' the first playback.
    ''' </summary>
    Dim Tempo As Integer

    ''' <summary>
    ''' Builds a three-track file (voice 1, voice 2, count-in) for the measure range named by the
    ''' current Reihenfolge entry, saves it and starts the media player.
    ''' </summary>
    Public Sub MIDI_Abspielen()
        ' Format 1 with Tempo as ticks per quarter; note lengths are always in the quarter = 100
        ' scale, so a lower Tempo plays slower.
        Dim Sequence As New Toub.Sound.Midi.MidiSequence(1, Tempo)


        Dim C1 As Toub.Sound.Midi.MidiTrack = Sequence.AddTrack()
        Dim C2 As Toub.Sound.Midi.MidiTrack = Sequence.AddTrack()
        Dim PC As Toub.Sound.Midi.MidiTrack = Sequence.AddTrack()


        C1.Events.Add(New Toub.Sound.Midi.ProgramChange(0, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
        C2.Events.Add(New Toub.Sound.Midi.ProgramChange(0, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
        PC.Events.Add(New Toub.Sound.Midi.ProgramChange(0, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))

        Dim Kontrolldauer As Integer = 0
        Dim Kontrolldauer2 As Integer = 0
        Dim Kontrollvelocity As Byte = 0

        Dim Grundschlag As Integer
        Dim Grundschlag_Dauer As Integer

        ' The lower-cased entry is compared with translated labels to pick the first and last
        ' measure. An unmatched entry leaves both at 0, and since measure 0 is never filled,
        ' nothing is played.
        Dim Takt As String = LCase(frm_main.var_Rhythmus.Reihenfolge(Aktuelle_Abspielung))
        If Takt = Übersetzen(443) Then
            Grundschlag = 1 : Grundschlag_Dauer = 1
        End If
        If Takt = Übersetzen(447) Then
            Grundschlag = 1 : Grundschlag_Dauer = 2
        End If
        If Takt = Übersetzen(444) Then
            Grundschlag = 2 : Grundschlag_Dauer = 2
        End If
        If Takt = Übersetzen(448) Then
            Grundschlag = 2 : Grundschlag_Dauer = 3
        End If
        If Takt = Übersetzen(445) Then
            Grundschlag = 3 : Grundschlag_Dauer = 3
        End If
        If Takt = Übersetzen(449) Then
            Grundschlag = 3 : Grundschlag_Dauer = 4
        End If
        If Takt = Übersetzen(446) Then
            Grundschlag = 4 : Grundschlag_Dauer = 4
        End If
        ' This label plays all four measures.
        If Takt = Übersetzen(450) Then
            Grundschlag = 1 : Grundschlag_Dauer = 4
        End If

        ' Count-in only before the first playback: one side-stick quarter (100 ticks) per beat for
        ' 4/4 or 3/4.
        If Vorzählen = True And Aktuelle_Abspielung = 1 Then
            If frm_main.var_Rhythmus.Taktart = "4" Then
                PC.Events.Add(New Toub.Sound.Midi.NoteOn(0L, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOn(0L, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOn(0L, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOn(0L, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                ' Delaying the first event of each voice track by the count-in length (4 * 100
                ' ticks) makes the rhythm start after the clicks.
                C1.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4) * 4, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
                C2.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4) * 4, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
            ElseIf frm_main.var_Rhythmus.Taktart = "3" Then
                PC.Events.Add(New Toub.Sound.Midi.NoteOn(0L, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOn(0L, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOn(0L, Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                PC.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), Toub.Sound.Midi.GeneralMidiPercussion.SideStick, 127))
                C1.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4) * 3, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
                C2.Events.Add(New Toub.Sound.Midi.ProgramChange(Dauer(4) * 3, 0, Toub.Sound.Midi.GeneralMidiInstruments.AcousticGrandPiano))
            End If
        End If

        'Grundschlag=Start   Grundschlag_Dauer=Ende
        For M = Grundschlag To Grundschlag_Dauer
            ' Voice 1 is never filled by the generator, so this track normally holds only the
            ' closing events.
            If midi_tpos(M, 1) > 0 Then
                For N = 1 To midi_tpos(M, 1)
                    ' Each note is written as NoteOff of the previous pitch after the previous
                    ' length, then NoteOn at delta 0. E.g. lengths 100, 50, 50 give Off(0), On,
                    ' Off(100), On, Off(50), On, then the final Off(50) below.
                    Kontrolldauer = Kontrolldauer2
                    Kontrolldauer2 = midi_noten(M, N, 1).Dauer
                    ' On the first note this is an off for pitch 0 at delta 0; Kontrollvelocity
                    ' holds the previous pitch despite its name.
                    C1.Events.Add(New Toub.Sound.Midi.NoteOff(Kontrolldauer, 0, Kontrollvelocity, 127))
                    C1.Events.Add(New Toub.Sound.Midi.NoteOn(0L, 0, Get_MIDI_Tonhöhe(0, 5, 0), 127))
                    Kontrollvelocity = Get_MIDI_Tonhöhe(0, 5, 0)
                Next
            End If
        Next
        ' Ends the last note after its length, then adds a silent quarter so the track does not
        ' end on the note's last tick.
        C1.Events.Add(New Toub.Sound.Midi.NoteOff(Kontrolldauer2, 0, Kontrollvelocity, 0))
        C1.Events.Add(New Toub.Sound.Midi.NoteOn(0L, 0, Kontrollvelocity, 0))
        C1.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), 0, Kontrollvelocity, 0))
        ' EndOfTrack after one more quarter of silence.
        C1.Events.Add(New Toub.Sound.Midi.EndOfTrack(Dauer(4)))

        Kontrolldauer = 0
        Kontrolldauer2 = 0
        Kontrollvelocity = 0
        'Grundschlag=Start   Grundschlag_Dauer=Ende
        For M = Grundschlag To Grundschlag_Dauer
            ' Same delta scheme as voice 1 for the generated rhythm in voice 2.
            If midi_tpos(M, 2) > 0 Then
                For N = 1 To midi_tpos(M, 2)
                    Kontrolldauer = Kontrolldauer2
                    Kontrolldauer2 = midi_noten(M, N, 2).Dauer
                    C2.Events.Add(New Toub.Sound.Midi.NoteOff(Kontrolldauer, 0, Kontrollvelocity, 127))
                    C2.Events.Add(New Toub.Sound.Midi.NoteOn(0L, 0, Get_MIDI_Tonhöhe(0, 5, 0), 127))
                    Kontrollvelocity = Get_MIDI_Tonhöhe(0, 5, 0)
                Next
            End If
        Next
        C2.Events.Add(New Toub.Sound.Midi.NoteOff(Kontrolldauer2, 0, Kontrollvelocity, 0))
        C2.Events.Add(New Toub.Sound.Midi.NoteOn(0L, 0, Kontrollvelocity, 0))
        C2.Events.Add(New Toub.Sound.Midi.NoteOff(Dauer(4), 0, Kontrollvelocity, 0))
        C2.Events.Add(New Toub.Sound.Midi.EndOfTrack(Dauer(4)))


        PC.Events.Add(New Toub.Sound.Midi.EndOfTrack(Dauer(4)))


        ' Pfad_TEMP is taken as ending with a separator; every playback overwrites the same file.
        Temp_Datei = Pfad_TEMP & "msl_midi.mid"
        Sequence.Save(Temp_Datei)

        frm_main.MediaPlayer.currentPlaylist.clear()
        frm_main.MediaPlayer.currentPlaylist.appendItem(frm_main.MediaPlayer.newMedia(Temp_Datei))

        frm_main.MediaPlayer.Ctlcontrols.play()


    End Sub

    ''' <summary>
    ''' Restarts the countdown unless all playbacks are done, then closes the player so the temp
    ''' file can be deleted.
    ''' </summary>
    Public Sub rhythmus_fortsetzen()
        If Aktuelle_Abspielung <> frm_main.var_Rhythmus.Reihenfolge.Count Then tmr_abspielen.Start()
        frm_main.MediaPlayer.close()
        If IO.File.Exists(Temp_Datei) Then IO.File.Delete(Temp_Datei)
    End Sub

#End Region

End Module
