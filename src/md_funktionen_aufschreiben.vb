''' <summary>
''' Runs an exercise in which the user writes the chord tones for a random sequence of harmonic
''' functions into a notation control, then grades the entry. fkt_aufschreiben_vorbereiten builds a
''' pool of functions for the chosen difficulty and mode. It draws a random key and a sequence with
''' no function name repeated back to back, computes each chord's tones and a bass choice, and loads
''' everything into a new ctl_tonsatz on frm_main. fkt_aufschreiben_überprüfen reads the entered
''' notes back from that control, colours each note, adds labels for wrong tasks and shows the score
''' dialog. The module fields carry this state from preparing to checking, and
''' fkt_aufschreiben_zurücksetzen removes the control and labels that preparing and checking added.
''' </summary>
Module md_funktionen_aufschreiben
    ''' <summary>
    ''' One task per exercise step, used from index 1 to Anzahl; ReDim Aufgaben(Anzahl) leaves index
    ''' 0 unused.
    ''' </summary>
    Private Aufgaben() As Aufgaben_Info
    Private TonsatzControl As ctl_tonsatz
    ''' <summary>
    ''' Pool the tasks are drawn from: 3, 6 or 10 entries depending on Schwierigkeit.
    ''' </summary>
    Private Funktionswahl() As ctl_tonsatz.Funktionseigenschaft
    ''' <summary>
    ''' Random value from -4 to 4, passed both to md_harmonie.Funktions_Töne and to
    ''' Load_Tonsatz_Manuell, so the computed tones and the displayed key agree.
    ''' </summary>
    Private Tonart As Integer
    ''' <summary>
    ''' 0 or 1; 0 selects the uppercase (dur) pool and Moll = False.
    ''' </summary>
    Private Tongeschlecht As Integer
    ''' <summary>
    ''' Number of tasks, which is also the maximum score given to frm_einzelstatistik.
    ''' </summary>
    Private Anzahl As Integer
    Private Schwierigkeit As Integer
    Private Anordnung As Integer
    Public Structure Aufgaben_Info
        ''' <summary>
        ''' Its Basston field holds the Besonderheit of the randomly chosen bass tone, with "1"
        ''' stored as "".
        ''' </summary>
        Public Funktion As ctl_tonsatz.Funktionseigenschaft
        Public Ton() As md_harmonie.Ton_Info
        Public Grundton As String
    End Structure

    ''' <summary>
    ''' ts_noten is ByRef because the Farbe of each checked note is written back into it. A task
    ''' counts as right only if no entered note is wrong and every chord tone has been matched by
    ''' the bass or an upper voice.
    ''' </summary>
    Public Sub fkt_aufschreiben_überprüfen(ByRef ts_noten(,,) As ctl_tonsatz.Noten_Info)
        Dim FehlerGefunden As Boolean
        Dim TonFrageKopie() As md_harmonie.Ton_Info
        Dim i, j, AktuelleStimme, y As Integer
        Dim AdverbVorhanden As Boolean

        Dim TonlageAntwort, TonlageLsg As Integer
        Dim VorzeichenLsg As Integer
        Dim BesondereTonlageAntwort As Integer

        Dim AnzahlRichtig As Integer
        Dim Prozentzahl As Integer

        ' Row 0 is the bass answer and rows 1 to 3 the upper voices; columns run from 1 to Anzahl
        ' like Aufgaben.
        Dim Ton_Antworten(3, 100) As md_harmonie.Ton_Info
        ReDim Ton_Antworten(3, Anzahl)

        For i = 1 To Anzahl
            ' These reads use the same takt/stimme pairs that Get_TN_Takt and Get_TN_Stimme return
            ' for rows 0 to 3, so both must be changed together.
            Ton_Antworten(0, i).Oktave = ts_noten(3, i, 1).Oktave
            Ton_Antworten(1, i).Oktave = ts_noten(1, i, 1).Oktave
            Ton_Antworten(2, i).Oktave = ts_noten(1, i, 2).Oktave
            Ton_Antworten(3, i).Oktave = ts_noten(1, i, 4).Oktave

            Ton_Antworten(0, i).TonNr = ts_noten(3, i, 1).Tonhöhe
            Ton_Antworten(1, i).TonNr = ts_noten(1, i, 1).Tonhöhe
            Ton_Antworten(2, i).TonNr = ts_noten(1, i, 2).Tonhöhe
            Ton_Antworten(3, i).TonNr = ts_noten(1, i, 4).Tonhöhe

            Ton_Antworten(0, i).Vorzeichen = ts_noten(3, i, 1).Vorzeichen
            Ton_Antworten(1, i).Vorzeichen = ts_noten(1, i, 1).Vorzeichen
            Ton_Antworten(2, i).Vorzeichen = ts_noten(1, i, 2).Vorzeichen
            Ton_Antworten(3, i).Vorzeichen = ts_noten(1, i, 4).Vorzeichen

            ' Belegt is only ever set to True; slots left empty keep the False from the ReDim,
            ' which later makes them neither green nor red.
            If ts_noten(3, i, 1).Belegt Then Ton_Antworten(0, i).Belegt = True
            If ts_noten(1, i, 1).Belegt Then Ton_Antworten(1, i).Belegt = True
            If ts_noten(1, i, 2).Belegt Then Ton_Antworten(2, i).Belegt = True
            If ts_noten(1, i, 4).Belegt Then Ton_Antworten(3, i).Belegt = True
        Next

        i = 0
        Dim Basston_AntwortState As md_harmonie.Ton_Info
        Dim Labels(120) As Label
        ' y indexes Labels across all tasks; it is raised before each use, so the first label
        ' lands in slot 0.
        y = -1
        For i = 1 To Anzahl

            AdverbVorhanden = False
            ' Vertical position for this task's labels, starting at 10 and moving down 20 per
            ' label.
            AktuelleStimme = 10
            ' Horizontal label position is taken from the control's symbol position for task i, so
            ' the labels sit under that chord.
            BesondereTonlageAntwort = TonsatzControl.ts_symbol_locations(i)
            FehlerGefunden = False

            'Einmal Ton-Aufgaben in eine lokale Kopie übertragen
            ReDim TonFrageKopie(Aufgaben(i).Ton.Length - 1)
            j = 0
            ' The copy is consumed by Ton_Aus_Liste_Entfernen while Aufgaben(i).Ton stays whole
            ' for Ist_Ton_Enthalten and for the labels; Oktave is not copied because matching
            ' ignores octaves.
            For j = 0 To Aufgaben(i).Ton.Length - 1
                TonlageLsg = Aufgaben(i).Ton(j).TonNr
                VorzeichenLsg = Aufgaben(i).Ton(j).Vorzeichen
                TonlageAntwort = Aufgaben(i).Ton(j).Besonderheit
                TonFrageKopie(j).TonNr = TonlageLsg
                TonFrageKopie(j).Vorzeichen = VorzeichenLsg
                TonFrageKopie(j).Besonderheit = TonlageAntwort
            Next


            ' An empty Basston stands for the Besonderheit "1" that fkt_aufschreiben_vorbereiten
            ' blanked, so it maps back to 1; "0" maps to 3 and any other text goes through Val.
            If Aufgaben(i).Funktion.Basston = "" Then
                Basston_AntwortState = md_tonsatz.ts_get_ton_from_töne(1, Aufgaben(i).Ton)
            ElseIf Aufgaben(i).Funktion.Basston = "0" Then
                Basston_AntwortState = md_tonsatz.ts_get_ton_from_töne(3, Aufgaben(i).Ton)
            Else
                Basston_AntwortState = md_tonsatz.ts_get_ton_from_töne(Val(Aufgaben(i).Funktion.Basston), Aufgaben(i).Ton)
            End If

            ' The bass is right only if a note was placed and its TonNr and Vorzeichen equal the
            ' expected bass tone; the octave is not compared.
            If Basston_AntwortState.Vorzeichen = Ton_Antworten(0, i).Vorzeichen And _
                Basston_AntwortState.TonNr = Ton_Antworten(0, i).TonNr And _
                Ton_Antworten(0, i).Belegt Then
                ts_noten(Get_TN_Takt(0), i, Get_TN_Stimme(0)).Farbe = Brushes.Green
                Ton_Aus_Liste_Entfernen(TonFrageKopie, Ton_Antworten(0, i), AdverbVorhanden)
            Else
                FehlerGefunden = True
                ts_noten(Get_TN_Takt(0), i, Get_TN_Stimme(0)).Farbe = Brushes.Red
            End If


            j = 0
            ' An upper voice is green if its tone is anywhere in the full chord, so doubling a
            ' chord tone is accepted. The tone is only taken off the copy while AdverbVorhanden is
            ' still False.
            For j = 1 To 3
                If Ist_Ton_Enthalten(Aufgaben(i).Ton, Ton_Antworten(j, i)) And _
                    Ton_Antworten(j, i).Belegt Then
                    If AdverbVorhanden = False Then
                        Ton_Aus_Liste_Entfernen(TonFrageKopie, Ton_Antworten(j, i), AdverbVorhanden)
                    End If
                    ts_noten(Get_TN_Takt(j), i, Get_TN_Stimme(j)).Farbe = Brushes.Green
                ElseIf Ton_Antworten(j, i).Belegt Then
                    FehlerGefunden = True
                    ts_noten(Get_TN_Takt(j), i, Get_TN_Stimme(j)).Farbe = Brushes.Red
                End If
            Next


            ' Example with three chord tones A, B, C: bass A leaves [C,B], voice 1 B leaves [C],
            ' voice 2 C matches the last entry and sets AdverbVorhanden, and a doubled A in voice
            ' 3 is still green. If C is never entered, the flag stays False and the task is wrong.
            If FehlerGefunden Or AdverbVorhanden = False Then 'fehlerhafte Aufgabe
                ' Lists every expected tone from last to first, each with its Besonderheit in
                ' brackets, stacked downward under the chord.
                For j = Aufgaben(i).Ton.Length - 1 To 0 Step -1
                    y += 1
                    Labels(y) = New Label
                    With Labels(y)
                        .BackColor = Color.Transparent
                        .ForeColor = Color.Red
                        .Font = New Font("Arial", 8)
                        .Location = New Point(BesondereTonlageAntwort, AktuelleStimme)
                        .Text = Get_Nur_Ton_Name(Aufgaben(i).Ton(j).TonNr, Aufgaben(i).Ton(j).Vorzeichen) & " (" & Aufgaben(i).Ton(j).Besonderheit.ToString & ")"
                        .AutoSize = True
                    End With
                    frm_main.pnl_fkt_aufschreiben_eingabe.Controls.Add(Labels(y))
                    Labels(y).BringToFront()
                    AktuelleStimme += 20
                Next
                ' One more label after the list shows the expected bass tone.
                y = y + 1
                Labels(y) = New Label
                With Labels(y)
                    .BackColor = Color.Transparent
                    .ForeColor = Color.Red
                    .Font = New Font("Arial", 8)
                    .Location = New Point(BesondereTonlageAntwort, AktuelleStimme)
                    .Text = Get_Nur_Ton_Name(Basston_AntwortState.TonNr, Basston_AntwortState.Vorzeichen) & " (" & Übersetzen(318) & ")"
                    .AutoSize = True
                End With
                frm_main.pnl_fkt_aufschreiben_eingabe.Controls.Add(Labels(y))
                Labels(y).BringToFront()
            Else
                ' A right task gets a single green label on white and one point.
                y = y + 1
                Labels(y) = New Label
                With Labels(y)
                    .BackColor = Color.White
                    .ForeColor = Color.Green
                    .Font = New Font("Arial", 8)
                    .Location = New Point(BesondereTonlageAntwort, AktuelleStimme)
                    .AutoSize = True
                    .Text = Übersetzen(237)
                End With
                frm_main.pnl_fkt_aufschreiben_eingabe.Controls.Add(Labels(y))
                AnzahlRichtig += 1
            End If
        Next

        ' After grading, the control's toolbar is switched off and Edit_Stimme is set to 0 before
        ' redrawing, so the colours just set become visible.
        TonsatzControl.btn_hand.Checked = True
        TonsatzControl.ToolStrip1.Enabled = False
        TonsatzControl.Edit_Stimme = 0
        TonsatzControl.Refresh()

        frm_einzelstatistik.Aufgabentyp = 6
        frm_einzelstatistik.Gesamtpunkte = Anzahl
        frm_einzelstatistik.Erreichte_Punkte = AnzahlRichtig
        ' The Double result is rounded into an Integer. Example: Anzahl 3 with 2 right gives
        ' 66.67, stored as 67, which falls into the 50 to 74 band.
        Prozentzahl = 100 / Anzahl * AnzahlRichtig
        If Prozentzahl = 100 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(319)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")
        ElseIf Prozentzahl >= 75 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(320)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")
        ElseIf Prozentzahl >= 50 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(321)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = Übersetzen(322)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")
        End If
        frm_einzelstatistik.ShowDialog()
    End Sub

    ''' <summary>
    ''' Removes the first entry equal in TonNr and Vorzeichen by overwriting it with the last entry
    ''' and shrinking the array by one, so order is not kept: [A,B,C] without A becomes [C,B]. A
    ''' match in a one-entry list leaves it unchanged and sets Schon_Alle_Entfernt instead. If
    ''' nothing matches, the list stays as it is; lists longer than five are left unchanged even on
    ''' a match.
    ''' </summary>
    Private Sub Ton_Aus_Liste_Entfernen(ByRef Liste_Der_Töne() As md_harmonie.Ton_Info, _
                                         ByVal Zu_Entfernender_Ton As md_harmonie.Ton_Info, _
                                         ByRef Schon_Alle_Entfernt As Boolean)
        Dim i As Integer
        For i = 0 To Liste_Der_Töne.Length - 1
            If Liste_Der_Töne(i).TonNr = Zu_Entfernender_Ton.TonNr And _
                Liste_Der_Töne(i).Vorzeichen = Zu_Entfernender_Ton.Vorzeichen Then
                If Liste_Der_Töne.Length = 1 Then
                    Schon_Alle_Entfernt = True
                    Exit For
                End If
                If Liste_Der_Töne.Length = 2 Then
                    If i = 0 Then Liste_Der_Töne(0) = Liste_Der_Töne(1)
                    ReDim Preserve Liste_Der_Töne(0)
                    Exit For
                End If
                If Liste_Der_Töne.Length = 3 Then
                    If i = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(2)
                    ElseIf i = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(2)
                    End If
                    ReDim Preserve Liste_Der_Töne(1)
                    Exit For
                End If
                If Liste_Der_Töne.Length = 4 Then
                    If i = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(3)
                    ElseIf i = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(3)
                    ElseIf i = 2 Then
                        Liste_Der_Töne(2) = Liste_Der_Töne(3)
                    End If
                    ReDim Preserve Liste_Der_Töne(2)
                    Exit For
                End If

                If Liste_Der_Töne.Length = 5 Then
                    If i = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(4)
                    ElseIf i = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(4)
                    ElseIf i = 2 Then
                        Liste_Der_Töne(2) = Liste_Der_Töne(4)
                    ElseIf i = 3 Then
                        Liste_Der_Töne(3) = Liste_Der_Töne(4)
                    End If
                    ReDim Preserve Liste_Der_Töne(3)
                End If
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Linear search comparing only Vorzeichen and TonNr, so octave differences still count as
    ''' contained; an empty array gives False.
    ''' </summary>
    Private Function Ist_Ton_Enthalten(ByVal Ton_Möglichkeiten() As md_harmonie.Ton_Info, _
                            ByVal Ton As md_harmonie.Ton_Info) As Boolean

        Ist_Ton_Enthalten = False
        Dim i As Integer = 0
        For i = 0 To Ton_Möglichkeiten.Length - 1
            If Ton.Vorzeichen = Ton_Möglichkeiten(i).Vorzeichen And _
                    Ton.TonNr = Ton_Möglichkeiten(i).TonNr Then
                Ist_Ton_Enthalten = True
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Maps answer row 0 to 3 to the third index of ts_noten: rows 0 and 1 give 1, row 2 gives 2,
    ''' row 3 gives 4.
    ''' </summary>
    Private Function Get_TN_Stimme(ByVal StimmNr As Integer) As Integer
        If StimmNr = 0 Then Return 1
        If StimmNr = 1 Then Return 1
        If StimmNr = 2 Then Return 2
        Return 4
    End Function
    ''' <summary>
    ''' Row 0, the bass, lives under first index 3; all upper voices live under first index 1.
    ''' </summary>
    Private Function Get_TN_Takt(ByVal StimmNr As Integer) As Integer
        If StimmNr = 0 Then Return 3
        Return 1
    End Function

    ''' <summary>
    ''' Undoes what fkt_aufschreiben_vorbereiten and the checker added and parks both panels at x
    ''' 1200.
    ''' </summary>
    Public Sub fkt_aufschreiben_zurücksetzen()
        frm_main.Controls.Remove(TonsatzControl)
        ' TonsatzControl is Nothing if no exercise was prepared since the last reset.
        If TonsatzControl IsNot Nothing Then TonsatzControl.Dispose()
        TonsatzControl = Nothing
        frm_main.pnl_fkt_aufschreiben_header.Visible = False
        frm_main.pnl_fkt_aufschreiben_header.Location = New Point(1200, frm_main.pnl_ts_header.Location.Y)
        frm_main.pnl_fkt_aufschreiben_eingabe.Visible = False
        ' Runs backward because disposing a control removes it from the panel's Controls
        ' collection, which would shift the following indices. Each label was given its own Font,
        ' so it is disposed too unless it is the panel's shared font.
        For k As Integer = frm_main.pnl_fkt_aufschreiben_eingabe.Controls.Count - 1 To 0 Step -1
            Dim AltesControl As Control = frm_main.pnl_fkt_aufschreiben_eingabe.Controls(k)
            Dim AlteSchrift As Font = AltesControl.Font
            AltesControl.Dispose()
            If AlteSchrift IsNot frm_main.pnl_fkt_aufschreiben_eingabe.Font Then AlteSchrift.Dispose()
        Next
        frm_main.pnl_fkt_aufschreiben_eingabe.Controls.Clear()
        frm_main.pnl_fkt_aufschreiben_eingabe.Location = New Point(1200, frm_main.pnl_fkt_aufschreiben_eingabe.Location.Y)
    End Sub

    Public Sub fkt_aufschreiben_vorbereiten()

        TonsatzControl = New ctl_tonsatz
        TonsatzControl.Location = New Point(0, 38 + frm_main.pnl_ts_header.Height - 1)
        TonsatzControl.Height = 317

        Dim i As Integer
        Dim LabelFrage As Label
        Dim Moll As Boolean
        Dim Rand As Random
        Dim Funktion() As ctl_tonsatz.Funktionseigenschaft
        Dim Noten() As ctl_tonsatz.Noten_Info

        Randomize()
        Rand = New Random
        ' A setting of 2 means random mode: Rand.Next(2) yields 0 or 1.
        If frm_main.var_Fkt_Aufschreiben.Tongeschlecht = 2 Then
            Tongeschlecht = Rand.Next(2)
        Else
            Tongeschlecht = frm_main.var_Fkt_Aufschreiben.Tongeschlecht
        End If
        Schwierigkeit = frm_main.var_Fkt_Aufschreiben.Schwierigkeit

        ' Every entry gets a single-element Zusatz of "", so Zusätze_Zusammenfügen returns "" for
        ' plain functions and "7" or "n" for the extended ones.
        If Schwierigkeit = 0 Then 'einfach: TSD/tsd
            ReDim Funktionswahl(2)
            For i = 0 To Funktionswahl.Length - 1
                ReDim Funktionswahl(i).Zusatz(0)
                Funktionswahl(i).Zusatz(0) = ""
            Next
            If Tongeschlecht = 0 Then 'dur
                Funktionswahl(0).Funktion = "T"
                Funktionswahl(1).Funktion = "S"
                Funktionswahl(2).Funktion = "D"
            Else 'moll
                Funktionswahl(0).Funktion = "t"
                Funktionswahl(1).Funktion = "s"
                Funktionswahl(2).Funktion = "D"
            End If
        ElseIf Schwierigkeit = 1 Then 'mittel: TSD, tsD mit Parallelen
            ReDim Funktionswahl(5)
            For i = 0 To Funktionswahl.Length - 1
                ReDim Funktionswahl(i).Zusatz(0)
                Funktionswahl(i).Zusatz(0) = ""
            Next
            If Tongeschlecht = 0 Then
                Funktionswahl(0).Funktion = "T"
                Funktionswahl(1).Funktion = "S"
                Funktionswahl(2).Funktion = "D"
                Funktionswahl(3).Funktion = "Tp"
                Funktionswahl(4).Funktion = "Sp"
                Funktionswahl(5).Funktion = "Dp"
            Else
                Funktionswahl(0).Funktion = "t"
                Funktionswahl(1).Funktion = "s"
                Funktionswahl(2).Funktion = "D"
                Funktionswahl(3).Funktion = "tP"
                Funktionswahl(4).Funktion = "sP"
                Funktionswahl(5).Funktion = "dP"
            End If
        Else  'schwer

            If Tongeschlecht = 0 Then
                ReDim Funktionswahl(9)
                For i = 0 To Funktionswahl.Length - 1
                    ReDim Funktionswahl(i).Zusatz(0)
                    Funktionswahl(i).Zusatz(0) = ""
                Next
                Funktionswahl(0).Funktion = "T"
                Funktionswahl(1).Funktion = "S"
                Funktionswahl(2).Funktion = "D"
                Funktionswahl(3).Funktion = "D" : Funktionswahl(3).Zusatz(0) = "7"
                Funktionswahl(4).Funktion = "Tp"
                Funktionswahl(5).Funktion = "Sp"
                Funktionswahl(6).Funktion = "Dp"
                Funktionswahl(7).Funktion = "Dp" : Funktionswahl(7).Zusatz(0) = "7"
                Funktionswahl(8).Funktion = "DD"
                Funktionswahl(9).Funktion = "Tg"
            Else
                ReDim Funktionswahl(9)
                For i = 0 To Funktionswahl.Length - 1
                    ReDim Funktionswahl(i).Zusatz(0)
                    Funktionswahl(i).Zusatz(0) = ""
                Next
                Funktionswahl(0).Funktion = "t"
                Funktionswahl(1).Funktion = "s"
                Funktionswahl(2).Funktion = "D"
                Funktionswahl(3).Funktion = "D" : Funktionswahl(3).Zusatz(0) = "7"
                Funktionswahl(4).Funktion = "tP"
                Funktionswahl(5).Funktion = "sP"
                Funktionswahl(6).Funktion = "dP"
                Funktionswahl(7).Funktion = "dP" : Funktionswahl(7).Zusatz(0) = "7"
                Funktionswahl(8).Funktion = "DD"
                Funktionswahl(9).Funktion = "s" : Funktionswahl(9).Zusatz(0) = "n"
            End If
        End If

        Anzahl = frm_main.var_Fkt_Aufschreiben.Anzahl
        Schwierigkeit = frm_main.var_Fkt_Aufschreiben.Schwierigkeit
        ' Random.Next excludes the upper bound, so the key lies in -4 to 4.
        Tonart = Rand.Next(-4, 5)
        ReDim Aufgaben(Anzahl)

        Moll = False
        If Tongeschlecht = 0 Then
            Moll = False
        Else
            Moll = True
        End If

        i = 0
        ReDim Funktion(Anzahl)
        ReDim Noten(Anzahl)
        ' The first task is always Funktionswahl(0), the T or t entry in every pool.
        Aufgaben(1).Funktion = Funktionswahl(0)
        Aufgaben(1).Ton = md_harmonie.Funktions_Töne(Aufgaben(1).Funktion.Funktion, _
                                                    Zusätze_Zusammenfügen(Aufgaben(1).Funktion.Zusatz), Tonart, Moll)
        ' The bass is one of the chord's tones picked at random; its Besonderheit "1" is stored as
        ' "", which the checker turns back into 1.
        Aufgaben(1).Funktion.Basston = Aufgaben(1).Ton(Rand.Next(Aufgaben(1).Ton.Length)).Besonderheit
        If Aufgaben(1).Funktion.Basston = "1" Then Aufgaben(1).Funktion.Basston = ""
        Funktion(1) = Aufgaben(1).Funktion

        For i = 2 To Anzahl
neue_auswahl:
            ' Only the Funktion text is compared, so D followed by D7, or Dp followed by Dp7, is
            ' also rejected and drawn again.
            Aufgaben(i).Funktion = Funktionswahl(Rand.Next(Funktionswahl.Length))
            If Aufgaben(i).Funktion.Funktion = Aufgaben(i - 1).Funktion.Funktion Then
                GoTo neue_auswahl
            End If
            Aufgaben(i).Ton = md_harmonie.Funktions_Töne(Aufgaben(i).Funktion.Funktion, _
                                                            Zusätze_Zusammenfügen(Aufgaben(i).Funktion.Zusatz), Tonart, Moll)
            ' A chord the key cannot spell comes back as one tone (e.g. minor DD in key 4) and is
            ' drawn again.
            If Aufgaben(i).Ton.Length = 1 Then GoTo neue_auswahl
            ' One tone per chord, chosen by ts_nächster_ton with its octave, is handed to the
            ' control in the Noten array.
            Noten(i) = Convert_Notentyp(ts_nächster_ton(Aufgaben(i).Ton))
            Aufgaben(i).Funktion.Basston = Aufgaben(i).Ton(Rand.Next(Aufgaben(i).Ton.Length)).Besonderheit
            If Aufgaben(i).Funktion.Basston = "1" Then Aufgaben(i).Funktion.Basston = ""
            Funktion(i) = Aufgaben(i).Funktion
        Next

        TonsatzControl.Load_Tonsatz_Manuell(Anzahl, "", Tonart, Tongeschlecht, 4, Noten, Funktion, 6)
        frm_main.Controls.Add(TonsatzControl)

        LabelFrage = New Label
        LabelFrage.Location = New Point(10, 10)
        LabelFrage.BackColor = Color.Transparent
        LabelFrage.ForeColor = Color.Black
        LabelFrage.Font = New Font("Arial", 8, FontStyle.Bold)
        LabelFrage.AutoSize = True
        ' The bold label at the top of the input panel shows the key as the loaded control names
        ' it.
        LabelFrage.Text = TonsatzControl.Get_Tonart
        frm_main.pnl_fkt_aufschreiben_eingabe.Controls.Add(LabelFrage)

        frm_main.pnl_fkt_aufschreiben_eingabe.Visible = True
        ' Places the input panel directly under the control, overlapping it by one pixel.
        frm_main.pnl_fkt_aufschreiben_eingabe.Location = New Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)
        frm_main.pnl_fkt_aufschreiben_header.Visible = True
        frm_main.pnl_fkt_aufschreiben_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)
    End Sub

    Private Function Convert_Notentyp(ByVal NotenEin As md_harmonie.Ton_Info) As ctl_tonsatz.Noten_Info
        Convert_Notentyp.Oktave = NotenEin.Oktave
        Convert_Notentyp.Tonhöhe = NotenEin.TonNr
        Convert_Notentyp.Vorzeichen = NotenEin.Vorzeichen
    End Function

    ''' <summary>
    ''' For each tone, octaves 0 and 1 are tried; a placement counts only if its MIDI pitch lies
    ''' from Midi_Kleinster_Oberton to Midi_Tiefster_Ton, and the smallest non-negative distance
    ''' below Midi_Höchster_Ton is kept. The tone with the smallest distance wins, i.e. the highest
    ''' allowed pitch.
    ''' </summary>
    Private Function ts_nächster_ton(ByVal ts_verfügbare_töne() As md_harmonie.Ton_Info) As md_harmonie.Ton_Info
        ts_nächster_ton = New md_harmonie.Ton_Info
        Dim Midi_Tiefster_Ton As Byte = md_h1.Get_MIDI_Tonhöhe(1, 1, 0)  'c
        Dim Midi_Kleinster_Oberton As Byte = md_h1.Get_MIDI_Tonhöhe(-1, 1, 0)
        Dim Midi_Höchster_Ton As Byte = md_h1.Get_MIDI_Tonhöhe(1, 5, 0) 'g

        Dim i As Integer
        Dim o As Integer = 0
        ' These arrays are indexed from 1 to match the tone number i, while the tone array is read
        ' at i - 1; slot 0 is unused.
        Dim KleinsteAbweichung(ts_verfügbare_töne.Length) As Integer
        Dim KleinsteOktave(ts_verfügbare_töne.Length) As Integer
        For i = 1 To ts_verfügbare_töne.Length
            ' 1000 marks a tone with no allowed octave yet, so it loses every comparison.
            KleinsteAbweichung(i) = 1000
        Next

        For o = 0 To 1
            For i = 1 To ts_verfügbare_töne.Length
                If md_h1.Get_MIDI_Tonhöhe(o, ts_verfügbare_töne(i - 1).TonNr, ts_verfügbare_töne(i - 1).Vorzeichen) >= Midi_Kleinster_Oberton And _
                    md_h1.Get_MIDI_Tonhöhe(o, ts_verfügbare_töne(i - 1).TonNr, ts_verfügbare_töne(i - 1).Vorzeichen) <= Midi_Tiefster_Ton Then
                    Dim Abweichung As Integer = Val(Midi_Höchster_Ton) - Val(md_h1.Get_MIDI_Tonhöhe(o, ts_verfügbare_töne(i - 1).TonNr, ts_verfügbare_töne(i - 1).Vorzeichen))
                    ' A negative distance means the pitch lies above Midi_Höchster_Ton and is
                    ' rejected.
                    If Abweichung >= 0 AndAlso Abweichung <= KleinsteAbweichung(i) Then
                        KleinsteAbweichung(i) = Abweichung
                        KleinsteOktave(i) = o
                    End If
                End If
            Next
        Next


        If ts_verfügbare_töne.Length = 1 Then
            ts_nächster_ton = ts_verfügbare_töne(0)
            ts_nächster_ton.Oktave = KleinsteOktave(1)
        ElseIf ts_verfügbare_töne.Length = 2 Then
            ' With two tones, a tie goes to the first tone.
            If KleinsteAbweichung(2) >= KleinsteAbweichung(1) Then
                ts_nächster_ton = ts_verfügbare_töne(0)
                ts_nächster_ton.Oktave = KleinsteOktave(1)
            Else
                ts_nächster_ton = ts_verfügbare_töne(1)
                ts_nächster_ton.Oktave = KleinsteOktave(2)
            End If
        ElseIf ts_verfügbare_töne.Length = 3 Then
            ' Example with distances 5, 2 and 7: only the third branch holds, so the second tone
            ' is returned with its stored octave.
            If KleinsteAbweichung(3) < KleinsteAbweichung(1) And KleinsteAbweichung(3) < KleinsteAbweichung(2) Then
                ts_nächster_ton = ts_verfügbare_töne(2)
                ts_nächster_ton.Oktave = KleinsteOktave(3)
            ElseIf KleinsteAbweichung(1) < KleinsteAbweichung(3) And KleinsteAbweichung(1) < KleinsteAbweichung(2) Then
                ts_nächster_ton = ts_verfügbare_töne(0)
                ts_nächster_ton.Oktave = KleinsteOktave(1)
            ElseIf KleinsteAbweichung(2) < KleinsteAbweichung(1) And KleinsteAbweichung(2) < KleinsteAbweichung(3) Then
                ts_nächster_ton = ts_verfügbare_töne(1)
                ts_nächster_ton.Oktave = KleinsteOktave(2)
            End If
        ElseIf ts_verfügbare_töne.Length = 4 Then
            If KleinsteAbweichung(1) < KleinsteAbweichung(2) And KleinsteAbweichung(1) < KleinsteAbweichung(3) And _
                KleinsteAbweichung(1) < KleinsteAbweichung(4) Then
                ts_nächster_ton = ts_verfügbare_töne(0)
                ts_nächster_ton.Oktave = KleinsteOktave(1)
            ElseIf KleinsteAbweichung(2) < KleinsteAbweichung(1) And KleinsteAbweichung(2) < KleinsteAbweichung(3) And _
                KleinsteAbweichung(2) < KleinsteAbweichung(4) Then
                ts_nächster_ton = ts_verfügbare_töne(1)
                ts_nächster_ton.Oktave = KleinsteOktave(2)
            ElseIf KleinsteAbweichung(3) < KleinsteAbweichung(1) And KleinsteAbweichung(3) < KleinsteAbweichung(2) And _
                KleinsteAbweichung(3) < KleinsteAbweichung(4) Then
                ts_nächster_ton = ts_verfügbare_töne(2)
                ts_nächster_ton.Oktave = KleinsteOktave(3)
            ElseIf KleinsteAbweichung(4) < KleinsteAbweichung(1) And KleinsteAbweichung(4) < KleinsteAbweichung(3) And _
                KleinsteAbweichung(4) < KleinsteAbweichung(2) Then
                ts_nächster_ton = ts_verfügbare_töne(3)
                ts_nächster_ton.Oktave = KleinsteOktave(4)
            End If
        End If

    End Function

    ''' <summary>
    ''' Joins the trimmed entries with commas and cuts the trailing comma: {"7"} gives "7",
    ''' {"7","9"} gives "7,9", and {""} gives "" because only the lone comma is cut away.
    ''' </summary>
    Private Function Zusätze_Zusammenfügen(ByVal Zusätze() As String) As String
        Zusätze_Zusammenfügen = ""
        If Zusätze.Length > 0 Then
            Dim e As Integer = 0
            For e = 0 To Zusätze.Length - 1
                Zusätze_Zusammenfügen = Zusätze_Zusammenfügen & Trim(Zusätze(e)) & ","
            Next
            Zusätze_Zusammenfügen = Trim(Mid(Zusätze_Zusammenfügen, 1, Len(Zusätze_Zusammenfügen) - 1))
        End If
    End Function
End Module
