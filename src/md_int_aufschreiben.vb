''' <summary>
''' Sets up and grades an interval-writing exercise shown in a ctl_tonsatz control on frm_main.
''' Int_Aufschreiben_Vorbereiten must run first: it draws Anzahl random note pairs into Aufgaben,
''' shows only each pair's first note, and labels each pair with its interval name.
''' Int_Aufschreiben_Überprüfen then compares the second notes the user entered with the stored
''' ones, colours each note, and passes the score to frm_einzelstatistik.
''' Int_Aufschreiben_Zurücksetzen removes the control and labels so the exercise can be prepared
''' again. The module-level fields carry this state between the three calls.
''' </summary>
Module md_int_aufschreiben

    ''' <summary>
    ''' Created anew by each Vorbereiten call and disposed by Zurücksetzen; Überprüfen reads its
    ''' symbol positions, so it must be called while this control still exists.
    ''' </summary>
    Private TonsatzControl As ctl_tonsatz
    ''' <summary>
    ''' Indexed 1 to Anzahl; slot 0 exists because of ReDim Aufgaben(Anzahl) but is never filled.
    ''' </summary>
    Private Aufgaben() As Intervall_Lösung
    ''' <summary>
    ''' Returns the interval name of task Nummer, which is valid from 1 to Anzahl once Vorbereiten
    ''' has run.
    ''' </summary>
    Public Function Int_Aufschreiben_Get_Intervall_Name(ByVal Nummer As Integer) As String
        Return Aufgaben(Nummer).Lösung_Bezeichnung
    End Function
    ''' <summary>
    ''' Holds one task: the note shown to the user, the note expected back, and the interval between
    ''' them.
    ''' </summary>
    Structure Intervall_Lösung
        ''' <summary>
        ''' Set from P2, the difference of the MIDI pitches of the two notes.
        ''' </summary>
        Dim Lösung_Halbtöne As Integer
        ''' <summary>
        ''' Set from P1, the distance in staff steps (Oktave*7 + TonNr), not in whole tones.
        ''' </summary>
        Dim Lösung_Ganztöne As Integer
        Dim Lösung_Bezeichnung As String

        ''' <summary>
        ''' Note_1 is drawn on the staff; Note_2 is the answer the user's entry is checked against.
        ''' </summary>
        Dim Note_1 As md_harmonie.Ton_Info 'Ton_Info
        Dim Note_2 As md_harmonie.Ton_Info 'Ton_Info

    End Structure
    ''' <summary>
    ''' Undoes what Vorbereiten added to frm_main, so the next preparation does not stack a second
    ''' control or set of labels.
    ''' </summary>
    Public Sub Int_Aufschreiben_Zurücksetzen()

        ' The control is taken off the form before it is disposed.
        frm_main.Controls.Remove(TonsatzControl)
        If TonsatzControl IsNot Nothing Then TonsatzControl.Dispose()
        TonsatzControl = Nothing
        ' Only the array reference is dropped here; the labels themselves are cleared from the
        ' panel below.
        lbl_aufgaben = Nothing

        ' Controls_Freigeben runs before Clear, while the panel still holds its labels.
        Controls_Freigeben(frm_main.pnl_int_aufschreiben_eingabe)
        Call frm_main.pnl_int_aufschreiben_eingabe.Controls.Clear()

    End Sub
    ''' <summary>
    ''' Number of tasks, copied from frm_main.var_Int_Aufschreiben; it also sets the note count to
    ''' Anzahl*2.
    ''' </summary>
    Private Anzahl As Integer
    ''' <summary>
    ''' Step distances (P1 values) the user allowed; a drawn pair is kept only if its distance is in
    ''' here.
    ''' </summary>
    Private Auswahl As Collections.ObjectModel.Collection(Of Integer)
    ''' <summary>
    ''' Used with the values 0, 1 and 2, each of which changes which pairs are accepted and how they
    ''' are named.
    ''' </summary>
    Private Art As Integer 'Halbton oder Ganzton
    ''' <summary>
    ''' Slot 2k-1 holds the first note of task k; even slots stay at their default so the user can
    ''' fill them in.
    ''' </summary>
    Private SendeNoten() As ctl_tonsatz.Noten_Info
    ''' <summary>
    ''' One label per task showing its interval name above the note pair.
    ''' </summary>
    Private lbl_aufgaben() As Windows.Forms.Label
    ''' <summary>
    ''' Grades every task and shows the result. It expects Noten to be the control's note data,
    ''' where column i*2 is the note entered for task i.
    ''' </summary>
    Public Sub Int_Aufschreiben_Überprüfen(ByRef Noten(,,) As ctl_tonsatz.Noten_Info)
        ' Indexed 1 to Anzahl like Aufgaben; slot 0 stays empty.
        Dim lbl_Lösungen(Anzahl) As Label
        Dim P2, i As Integer
        Dim Farbe As Integer

        P2 = 0
        For i = 1 To Anzahl
            lbl_Lösungen(i) = New Label
            lbl_Lösungen(i).AutoSize = False
            lbl_Lösungen(i).TextAlign = ContentAlignment.TopCenter
            ' Twice the spacing between the first two symbol positions, so each label spans one
            ' note pair.
            lbl_Lösungen(i).Width = (TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)) * 2
            lbl_Lösungen(i).Height = 40
            lbl_Lösungen(i).BackColor = Color.Transparent
            lbl_Lösungen(i).ForeColor = Color.Black
            ' Placed over the pair's first note at y 40, just below the task label at y 10.
            lbl_Lösungen(i).Location = New Point(TonsatzControl.ts_symbol_locations((i * 2) - 1), 40)


            'Note1 und Note2 des Tonsatz-Eingaberegisters suchen
            If Noten(1, i * 2, 4).Oktave = Aufgaben(i).Note_2.Oktave And Noten(1, i * 2, 4).Tonhöhe = Aufgaben(i).Note_2.TonNr And Noten(1, i * 2, 4).Vorzeichen = Aufgaben(i).Note_2.Vorzeichen Then
                ' Reached only when octave, pitch and accidental of the entered note all equal
                ' Note_2; an enharmonically equal note spelled differently is counted wrong.
                P2 = P2 + 1
                Noten(1, i * 2, 4).Farbe = Brushes.Green
                lbl_Lösungen(i).Text = SyleLin.md_language.Übersetzen(237)
                lbl_Lösungen(i).ForeColor = Color.Green
            Else
                Noten(1, i * 2, 4).Farbe = Brushes.Red
                ' A wrong answer shows the correct note's name on a second line, built by the
                ' control from Note_2.
                lbl_Lösungen(i).Text = SyleLin.md_language.Übersetzen(407) & vbCr & TonsatzControl.Get_Ton_Name(Aufgaben(i).Note_2.TonNr, Aufgaben(i).Note_2.Oktave, Aufgaben(i).Note_2.Vorzeichen)
                lbl_Lösungen(i).ForeColor = Color.Red
            End If
            Call frm_main.pnl_int_aufschreiben_eingabe.Controls.Add(lbl_Lösungen(i))
            ' Keeps the result label in front of the other controls in the panel.
            lbl_Lösungen(i).BringToFront()
        Next

        'Alle Felder disablen
        TonsatzControl.ToolStrip1.Enabled = False
        ' Repaints so the green and red colours set in Noten and the disabled toolbar appear
        ' before the modal dialog opens.
        TonsatzControl.Refresh()

        ' Aufgabentyp 8 matches the last argument passed to Load_Tonsatz_Manuell in Vorbereiten.
        frm_einzelstatistik.Aufgabentyp = 8
        frm_einzelstatistik.Gesamtpunkte = Anzahl
        frm_einzelstatistik.Erreichte_Punkte = P2

        ' Percentage correct, rounded to Integer; e.g. Anzahl 3 and P2 2 give 66.67, stored as 67,
        ' which selects the >= 50 branch.
        Farbe = 100 / Anzahl * P2

        ' Bands are exactly 100, 75–99, 50–74 and below 50, each with its own text and image.
        If Farbe = 100 Then
            frm_einzelstatistik.lbl_1.Text = SyleLin.md_language.Übersetzen(408)
            frm_einzelstatistik.pbox_1.Image = SyleLin.frm_main.main_imagelist.Images("smiley-cool.png")
        ElseIf Farbe >= 75 Then
            frm_einzelstatistik.lbl_1.Text = SyleLin.md_language.Übersetzen(409)
            frm_einzelstatistik.pbox_1.Image = SyleLin.frm_main.main_imagelist.Images("smiley.png")
        ElseIf Farbe >= 50 Then
            frm_einzelstatistik.lbl_1.Text = SyleLin.md_language.Übersetzen(410)
            frm_einzelstatistik.pbox_1.Image = SyleLin.frm_main.main_imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = SyleLin.md_language.Übersetzen(411)
            frm_einzelstatistik.pbox_1.Image = SyleLin.frm_main.main_imagelist.Images("smiley-sad.png")
        End If

        ' Modal, so control returns here only after the statistics window is closed.
        frm_einzelstatistik.ShowDialog()

    End Sub
    ''' <summary>
    ''' Builds the tasks, loads the staff with only the first note of each pair, and lays out the
    ''' labels; Zurücksetzen should run before a repeat call.
    ''' </summary>
    Public Sub Int_Aufschreiben_Vorbereiten()
        Dim P1, P2, i As Integer
        Dim Note1, Note2 As Integer
        Dim Note1_Info, Note2_Info As md_harmonie.Ton_Info
        Dim Lösung As String
        Dim Funktionen() As ctl_tonsatz.Funktionseigenschaft
        Dim lbl_title As Windows.Forms.Label


        TonsatzControl = New SyleLin.ctl_tonsatz
        'Tonsatz-Element zur Liste hinzu
        With TonsatzControl
            ' Puts the control just below the shared header, overlapping it by one pixel.
            .Location = New System.Drawing.Point(0, 38 + frm_main.pnl_ts_header.Height - 1)
        End With
        TonsatzControl.Height = 170

        Anzahl = frm_main.var_Int_Aufschreiben.Anzahl 'Anzahl der anzuzeigenden Aufgaben
        Art = frm_main.var_Int_Aufschreiben.Art
        ' ReDim discards any tasks from a previous run.
        ReDim Aufgaben(Anzahl)
        ReDim SendeNoten(Anzahl * 2)

        Randomize()
        Dim objRandom As New Random()

        ' A new copy, so later changes to the settings do not affect tasks already drawn.
        Auswahl = New Collections.ObjectModel.Collection(Of Integer)
        For i = 1 To frm_main.var_Int_Aufschreiben.Auswahl.Count
            Call Auswahl.Add(frm_main.var_Int_Aufschreiben.Auswahl.Item(i))
        Next


        i = 0
        For i = 1 To Anzahl
            'zufallsaufagen auswählen
            Note1_Info = Nothing
            Note2_Info = Nothing

            ' Repeats the draw until a pair passes the checks for the current Art; each pass draws
            ' both notes and both accidentals again.
            Do
                ' Next(1, 13) gives 1 to 12, and Note2 is never below Note1, so the pair never
                ' descends.
                Note1 = objRandom.Next(1, 13)
                Note2 = objRandom.Next(Note1, 13)

                ' Multiples of 7 would give TonNr 0 and are moved to 1; so Note1 7 (Oktave 1,
                ' TonNr 1) and 8 (Oktave 1, TonNr 1) give the same note.
                Note1_Info.TonNr = Note1 Mod 7
                Note2_Info.TonNr = Note2 Mod 7
                If Note1_Info.TonNr = 0 Then
                    Note1_Info.TonNr = 1
                End If
                If Note2_Info.TonNr = 0 Then
                    Note2_Info.TonNr = 1
                End If
                ' Integer division: 1 to 6 give Oktave 0, 7 to 12 give Oktave 1.
                Note1_Info.Oktave = (Note1 \ 7)
                Note2_Info.Oktave = (Note2 \ 7)

                ' Next(3) yields 0, 1 or 2 for each note independently.
                Note1_Info.Vorzeichen = objRandom.Next(3)
                Note2_Info.Vorzeichen = objRandom.Next(3)

                ' Example: Note1 9 (Oktave 1, TonNr 2) and Note2 12 (Oktave 1, TonNr 5) give
                ' (7+5)-(7+2) = 3 steps.
                P1 = (Note2_Info.Oktave * 7 + Note2_Info.TonNr) - (Note1_Info.Oktave * 7 + Note1_Info.TonNr)
                ' Val turns the returned pitch strings into numbers before subtracting.
                P2 = Val(md_h1.Get_MIDI_Tonhöhe(Note2_Info.Oktave, Note2_Info.TonNr, Note2_Info.Vorzeichen)) - Val(md_h1.Get_MIDI_Tonhöhe(Note1_Info.Oktave, Note1_Info.TonNr, Note1_Info.Vorzeichen))
                Lösung = Get_Intevall_Name(P1, P2, Art)

                ' An empty name means the step and semitone pair has no entry in
                ' Get_Intevall_Name, so that draw is rejected.
                If Art = 0 Then
                    If Lösung <> "" And Auswahl.Contains(P1) Then
                        Exit Do
                    End If
                ElseIf Art = 1 And Lösung <> "" Then 'Ganztöne
                    If Auswahl.Contains(P1) Then
                        ' With Art 1, names that contain the texts of entries 405 or 406 are also
                        ' rejected.
                        If InStr(Lösung, SyleLin.md_language.Übersetzen(405)) = 0 And InStr(Lösung, SyleLin.md_language.Übersetzen(406)) = 0 Then
                            Exit Do
                        End If
                    End If
                ElseIf Art = 2 And Lösung <> "" Then 'Grad
                    If Auswahl.Contains(P1) Then
                        Exit Do
                    End If
                End If
            Loop

            'Intervall-Aufgaben-Array füllen und Anzahl der Töne bestimmen
            Aufgaben(i).Lösung_Bezeichnung = Lösung
            ' Only the values from the accepted last pass are stored.
            Aufgaben(i).Lösung_Ganztöne = P1
            Aufgaben(i).Lösung_Halbtöne = P2
            Aufgaben(i).Note_1 = Note1_Info
            Aufgaben(i).Note_2 = Note2_Info

        Next

        ' One empty entry per note position, sized like SendeNoten, so Load_Tonsatz_Manuell gets
        ' blank text for each position.
        ReDim Funktionen(Anzahl * 2)
        'Tonsatz-Name eingeben und 'Gesamtzahl der Noten setzen
        i = 0
        For i = 1 To Anzahl * 2
            Funktionen(i).Funktion = ""
            Funktionen(i).Basston = ""
            ReDim Funktionen(i).Zusatz(0)
            Funktionen(i).Zusatz(0) = ""
        Next


        'SendeNoten generieren
        i = 0
        ' i runs 1, 3, 5 ...; (i+1)/2 maps it to task 1, 2, 3 ...
        For i = 1 To Anzahl * 2 Step 2
            SendeNoten(i).Oktave = Aufgaben((i + 1) / 2).Note_1.Oktave
            SendeNoten(i).Tonhöhe = Aufgaben((i + 1) / 2).Note_1.TonNr
            SendeNoten(i).Vorzeichen = Aufgaben((i + 1) / 2).Note_1.Vorzeichen
        Next

        ' Loads Anzahl*2 positions with only the odd ones filled.
        Call TonsatzControl.Load_Tonsatz_Manuell(Anzahl * 2, "", 0, 0, 1, SendeNoten, Funktionen, 8)
        Call frm_main.Controls.Add(TonsatzControl)
        frm_main.pnl_int_aufschreiben_eingabe.Visible = True
        ' The input panel sits directly under the staff control, overlapping it by one pixel.
        frm_main.pnl_int_aufschreiben_eingabe.Location = New System.Drawing.Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)

        frm_main.pnl_int_aufschreiben_header.Visible = True
        ' The exercise header takes the vertical position of the shared header.
        frm_main.pnl_int_aufschreiben_header.Location = New System.Drawing.Point(0, frm_main.pnl_ts_header.Location.Y)

        i = 0
        ' Rebuilt each run; Zurücksetzen clears the old labels from the panel.
        ReDim lbl_aufgaben(Anzahl)
        For i = 1 To Anzahl
            lbl_aufgaben(i) = New Label
            lbl_aufgaben(i).AutoSize = False
            lbl_aufgaben(i).TextAlign = ContentAlignment.TopCenter
            lbl_aufgaben(i).Width = (TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)) * 2
            lbl_aufgaben(i).Height = 40
            lbl_aufgaben(i).BackColor = Color.Transparent
            lbl_aufgaben(i).ForeColor = Color.Black
            ' Same x and width as the result labels Überprüfen adds later, so each name lines up
            ' with its note pair.
            lbl_aufgaben(i).Location = New Point(TonsatzControl.ts_symbol_locations((i * 2) - 1), 10)
            lbl_aufgaben(i).Text = Aufgaben(i).Lösung_Bezeichnung
            Call frm_main.pnl_int_aufschreiben_eingabe.Controls.Add(lbl_aufgaben(i))
        Next

        ' Title at the left edge of the same panel.
        lbl_title = New Label
        lbl_title.Text = SyleLin.md_language.Übersetzen(364)
        lbl_title.BackColor = Color.Transparent
        lbl_title.AutoSize = True
        lbl_title.Location = New System.Drawing.Point(30, 10)
        Call frm_main.pnl_int_aufschreiben_eingabe.Controls.Add(lbl_title)

    End Sub
    ''' <summary>
    ''' Maps a step distance and a semitone distance to a translated interval name, or "" when no
    ''' entry matches. It branches on the module field Art.
    ''' </summary>
    Private Function Get_Intevall_Name(ByVal Tonabstand As Integer, ByVal Halbtonabstand As Integer, ByVal Modus As Integer) As String
        Dim Name As String = ""
        ' Art 0 names only one semitone count per step distance; any other combination returns "".
        If Art = 0 Then
            If Tonabstand = 0 And Halbtonabstand = 0 Then
                Name = SyleLin.md_language.Übersetzen(349)
            End If
            If Tonabstand = 1 And Halbtonabstand = 2 Then
                Name = SyleLin.md_language.Übersetzen(350)
            End If
            If Tonabstand = 2 And Halbtonabstand = 4 Then
                Name = SyleLin.md_language.Übersetzen(351)
            End If
            If Tonabstand = 3 And Halbtonabstand = 5 Then
                Name = SyleLin.md_language.Übersetzen(352)
            End If
            If Tonabstand = 4 And Halbtonabstand = 7 Then
                Name = SyleLin.md_language.Übersetzen(353)
            End If
            If Tonabstand = 5 And Halbtonabstand = 9 Then
                Name = SyleLin.md_language.Übersetzen(354)
            End If
            If Tonabstand = 6 And Halbtonabstand = 11 Then
                Name = SyleLin.md_language.Übersetzen(355)
            End If
            If Tonabstand = 7 And Halbtonabstand = 12 Then
                Name = SyleLin.md_language.Übersetzen(356)
            End If
            If Tonabstand = 8 And Halbtonabstand = 14 Then
                Name = SyleLin.md_language.Übersetzen(357)
            End If
            If Tonabstand = 9 And Halbtonabstand = 16 Then
                Name = SyleLin.md_language.Übersetzen(358)
            End If
        Else
            ' Other Art values check the step distance first, then allow several semitone counts
            ' for each, e.g. 1 step with 0, 1, 2 or 3 semitones.
            If Tonabstand = 0 Then
                If Halbtonabstand = 0 Then
                    Name = SyleLin.md_language.Übersetzen(369)
                ElseIf Halbtonabstand = -1 Then
                    Name = SyleLin.md_language.Übersetzen(370)
                ElseIf Halbtonabstand = 1 Then
                    Name = SyleLin.md_language.Übersetzen(371)
                End If
            ElseIf Tonabstand = 1 Then
                If Halbtonabstand = 0 Then
                    Name = SyleLin.md_language.Übersetzen(372)
                ElseIf Halbtonabstand = 1 Then
                    Name = SyleLin.md_language.Übersetzen(373)
                ElseIf Halbtonabstand = 2 Then
                    Name = SyleLin.md_language.Übersetzen(374)
                ElseIf Halbtonabstand = 3 Then
                    Name = SyleLin.md_language.Übersetzen(375)
                End If
            ElseIf Tonabstand = 2 Then
                If Halbtonabstand = 2 Then
                    Name = SyleLin.md_language.Übersetzen(376)
                ElseIf Halbtonabstand = 3 Then
                    Name = SyleLin.md_language.Übersetzen(377)
                ElseIf Halbtonabstand = 4 Then
                    Name = SyleLin.md_language.Übersetzen(378)
                ElseIf Halbtonabstand = 5 Then
                    Name = SyleLin.md_language.Übersetzen(379)
                End If
            ElseIf Tonabstand = 3 Then
                If Halbtonabstand = 4 Then
                    Name = SyleLin.md_language.Übersetzen(380)
                ElseIf Halbtonabstand = 5 Then
                    Name = SyleLin.md_language.Übersetzen(381)
                ElseIf Halbtonabstand = 6 Then
                    Name = SyleLin.md_language.Übersetzen(382)
                End If
            ElseIf Tonabstand = 4 Then
                If Halbtonabstand = 6 Then
                    Name = SyleLin.md_language.Übersetzen(383)
                ElseIf Halbtonabstand = 7 Then
                    Name = SyleLin.md_language.Übersetzen(384)
                ElseIf Halbtonabstand = 8 Then
                    Name = SyleLin.md_language.Übersetzen(385)
                End If
            ElseIf Tonabstand = 5 Then
                If Halbtonabstand = 7 Then
                    Name = SyleLin.md_language.Übersetzen(386)
                ElseIf Halbtonabstand = 8 Then
                    Name = SyleLin.md_language.Übersetzen(387)
                ElseIf Halbtonabstand = 9 Then
                    Name = SyleLin.md_language.Übersetzen(388)
                ElseIf Halbtonabstand = 10 Then
                    Name = SyleLin.md_language.Übersetzen(389)
                End If
            ElseIf Tonabstand = 6 Then
                If Halbtonabstand = 9 Then
                    Name = SyleLin.md_language.Übersetzen(390)
                ElseIf Halbtonabstand = 10 Then
                    Name = SyleLin.md_language.Übersetzen(391)
                ElseIf Halbtonabstand = 11 Then
                    Name = SyleLin.md_language.Übersetzen(392)
                ElseIf Halbtonabstand = 12 Then
                    Name = SyleLin.md_language.Übersetzen(393)
                End If
            ElseIf Tonabstand = 7 Then
                If Halbtonabstand = 11 Then
                    Name = SyleLin.md_language.Übersetzen(394)
                ElseIf Halbtonabstand = 12 Then
                    Name = SyleLin.md_language.Übersetzen(395)
                ElseIf Halbtonabstand = 13 Then
                    Name = SyleLin.md_language.Übersetzen(396)
                End If
            ElseIf Tonabstand = 8 Then
                If Halbtonabstand = 12 Then
                    Name = SyleLin.md_language.Übersetzen(397)
                ElseIf Halbtonabstand = 13 Then
                    Name = SyleLin.md_language.Übersetzen(398)
                ElseIf Halbtonabstand = 14 Then
                    Name = SyleLin.md_language.Übersetzen(399)
                ElseIf Halbtonabstand = 15 Then
                    Name = SyleLin.md_language.Übersetzen(400)
                End If
            ElseIf Tonabstand = 9 Then
                If Halbtonabstand = 14 Then
                    Name = SyleLin.md_language.Übersetzen(401)
                ElseIf Halbtonabstand = 15 Then
                    Name = SyleLin.md_language.Übersetzen(402)
                ElseIf Halbtonabstand = 16 Then
                    Name = SyleLin.md_language.Übersetzen(403)
                ElseIf Halbtonabstand = 17 Then
                    Name = SyleLin.md_language.Übersetzen(404)
                End If
            End If
        End If
        ' Returns "" when no entry matches, which Vorbereiten treats as a rejected draw.
        Return Name
    End Function


End Module
