' Sets up and grades a cadence-writing exercise. Kadenz_Vorbereiten picks the chord count, mode
' and key, fills Aufgaben with a degree and a function per chord, asks md_harmonie for each
' chord's tones, and shows a ctl_tonsatz staff with caption labels in the form's input panel.
' Kadenzen_Überprüfen later reads the entered voices, colours every note, adds feedback labels and
' hands the score to the statistics dialog. Kadenzen_Deaktivieren removes the control and empties
' the panel. Kadenz_Vorbereiten must run first, because the other methods rely on the Anzahl,
' Aufgaben and TonsatzControl values it sets.
Imports SyleLin.ctl_tonsatz
Module md_kadenzen
    ''' <summary>
    ''' Number of chords in the current exercise: 4 when Umfang is 0, 8 when it is 1. Any other
    ''' Umfang leaves the earlier value in place.
    ''' </summary>
    Private Anzahl As Integer
    ''' <summary>
    ''' 0 is major; any other value is minor and selects the lower-case minor function names below.
    ''' </summary>
    Private Tongeschlecht As Integer
    ''' <summary>
    ''' Signed key value drawn at random within the allowed accidental range, for example -6 to 4.
    ''' </summary>
    Private Tonart As Integer
    Private Umfang As Integer
    ''' <summary>
    ''' One chord of the exercise. Stufe and Funktionsbezeichnung are used for the captions, and
    ''' Töne holds the chord's pitches used for checking.
    ''' </summary>
    Public Structure Aufgaben_Info
        Dim Töne() As md_harmonie.Ton_Info
        Dim Stufe As String
        Dim Funktionsbezeichnung As String
    End Structure

    ''' <summary>
    ''' Indexed 1 to Anzahl; slot 0 is allocated but never filled.
    ''' </summary>
    Private Aufgaben() As Aufgaben_Info
    Private TonsatzControl As ctl_tonsatz
    Private lbl_aufgaben() As Label
    ''' <summary>
    ''' Removes the control from the form before disposing it. The Nothing check lets this run even
    ''' when no exercise was prepared.
    ''' </summary>
    Public Sub Kadenzen_Deaktivieren()
        frm_main.Controls.Remove(TonsatzControl)
        If TonsatzControl IsNot Nothing Then TonsatzControl.Dispose()
        TonsatzControl = Nothing
        Controls_Freigeben(frm_main.pnl_kad_aufschreiben_eingabe)
        frm_main.pnl_kad_aufschreiben_eingabe.Controls.Clear()
        lbl_aufgaben = Nothing
    End Sub
    ''' <summary>
    ''' For each chord, reads voices 1 to 4 from Noten(1, i, voice) and colours every entered note
    ''' green or red. It then adds a green "Richtig" label if the chord is complete and error-free,
    ''' or red labels naming all chord tones otherwise, and finally opens the statistics dialog.
    ''' Label index a runs across all chords, so every label from one check shares the 121-slot
    ''' array.
    ''' </summary>
    Public Sub Kadenzen_Überprüfen(ByRef Noten(,,) As Noten_Info)
        Dim NoteX As Integer
        Dim NoteY As Integer
        Dim Fehler As Boolean
        Dim Taktstrich_Überspringen As Boolean
        Dim Notenzahl As Integer
        Dim Ton_Möglichkeiten() As md_harmonie.Ton_Info
        Dim Ton_Nr_Mögl As Integer
        Dim Ton_Vorz_Mögl As Integer
        Dim Ton_Besond_Mögl As Integer
        Dim i As Integer
        Dim x As Integer
        Dim lbl_nur_rückfmeldung(120) As Label

        Dim a As Integer = -1, b As Integer
        Dim Punkte As Integer
        Dim Richtig_Zeigen As Boolean
        Dim Prozent As Integer
        For i = 1 To Anzahl
            NoteX = TonsatzControl.ts_symbol_locations(i)
            NoteY = 30
            'Überprüfen bei diesem Takt
            Fehler = False
            Taktstrich_Überspringen = False
            Notenzahl = 0
            ' Octave is copied but never compared; matching uses only TonNr and Vorzeichen, so a
            ' chord tone counts in any octave.
            ReDim Ton_Möglichkeiten(3)
            Dim n As Integer = -1
            For x = 0 To 3
                Ton_Möglichkeiten(x).Belegt = True
                Ton_Möglichkeiten(x).Oktave = Noten(1, i, x + 1).Oktave
                Ton_Möglichkeiten(x).TonNr = Noten(1, i, x + 1).Tonhöhe
                Ton_Möglichkeiten(x).Vorzeichen = Noten(1, i, x + 1).Vorzeichen
            Next

            ' Working copy of the chord tones that Ton_Aus_Liste_Entfernen shrinks as tones are
            ' found, while Aufgaben(i).Töne stays whole for membership tests and the solution
            ' labels.
            Dim Lösungstöne(Aufgaben(i).Töne.Length - 1) As md_harmonie.Ton_Info
            x = 0
            For x = 0 To Aufgaben(i).Töne.Length - 1
                Ton_Nr_Mögl = Aufgaben(i).Töne(x).TonNr
                Ton_Vorz_Mögl = Aufgaben(i).Töne(x).Vorzeichen
                Ton_Besond_Mögl = Aufgaben(i).Töne(x).Besonderheit
                Lösungstöne(x).TonNr = Ton_Nr_Mögl
                Lösungstöne(x).Vorzeichen = Ton_Vorz_Mögl
                Lösungstöne(x).Besonderheit = Ton_Besond_Mögl
            Next

            x = 0
            For x = 0 To 3
                ' A TonNr of 0 or less is treated as an empty voice and skipped.
                If Ton_Möglichkeiten(x).TonNr > 0 Then
                    If Ist_Ton_Enthalten(Aufgaben(i).Töne, Ton_Möglichkeiten(x)) = True Then
                        ' Once the flag is set, every required tone is covered and further notes
                        ' are only coloured. Example: chord C E G with voices C E G C. C leaves
                        ' [G, E], E leaves [G], G sets the flag, and the second C is ignored. With
                        ' voices C C E E, G is never found and the flag stays False.
                        If Taktstrich_Überspringen = False And Ist_Ton_Enthalten(Lösungstöne, Ton_Möglichkeiten(x)) = True Then
                            Ton_Aus_Liste_Entfernen(Lösungstöne, Ton_Möglichkeiten(x), Taktstrich_Überspringen)
                        End If
                        Noten(1, i, x + 1).Farbe = Brushes.Green
                    Else
                        Fehler = True
                        Noten(1, i, x + 1).Farbe = Brushes.Red
                    End If
                End If
            Next

            ' The solution is shown when any note is wrong or a chord tone is missing. A chord
            ' counts as correct only with no wrong note and all its tones present.
            If Fehler = True Or Taktstrich_Überspringen = False Then
                x = 0
                ' Runs backwards so the last chord tone sits at the top (y 30) and each earlier
                ' tone 15 pixels lower.
                For x = Aufgaben(i).Töne.Length - 1 To 0 Step -1
                    a += 1
                    lbl_nur_rückfmeldung(a) = New Label
                    With lbl_nur_rückfmeldung(a)
                        .BackColor = Color.Transparent
                        .ForeColor = Color.Red
                        .Font = New Font("Arial", 8)
                        .Location = New Point(NoteX, NoteY)
                        .Text = get_Nur_Ton_Name(Aufgaben(i).Töne(x).TonNr, Aufgaben(i).Töne(x).Vorzeichen)
                        .AutoSize = False
                        .Height = 15
                        .Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
                        .TextAlign = ContentAlignment.MiddleCenter
                    End With
                    frm_main.pnl_kad_aufschreiben_eingabe.Controls.Add(lbl_nur_rückfmeldung(a))
                    lbl_nur_rückfmeldung(a).BringToFront()
                    NoteY = NoteY + 15
                Next
            Else
                ' Correct chord: one label and one point.
                a += 1
                lbl_nur_rückfmeldung(a) = New Label
                With lbl_nur_rückfmeldung(a)
                    .BackColor = Color.White
                    .ForeColor = Color.Green
                    .Font = New Font("Arial", 8)
                    .Location = New Point(NoteX, NoteY)
                    .AutoSize = False
                    .Height = 15
                    .Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Text = "Richtig"
                End With
                frm_main.pnl_kad_aufschreiben_eingabe.Controls.Add(lbl_nur_rückfmeldung(a))
                Punkte += 1
            End If
        Next
        ' Switches the staff to hand mode, disables the toolbar and sets Edit_Stimme to 0 after
        ' grading.
        TonsatzControl.btn_hand.Checked = True
        TonsatzControl.ToolStrip1.Enabled = False
        TonsatzControl.Edit_Stimme = 0

        frm_einzelstatistik.Aufgabentyp = 11
        frm_einzelstatistik.Gesamtpunkte = Anzahl * 1
        frm_einzelstatistik.Erreichte_Punkte = Punkte
        ' The / operator divides as Double, and the result is rounded to Integer on assignment.
        ' Example: Anzahl 8, Punkte 7 gives 12.5 × 7 = 87.5, which becomes 88, and 6 points give
        ' exactly 75, the second tier.
        Prozent = (100 / Anzahl) * Punkte
        If Prozent = 100 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(420)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")
        ElseIf Prozent >= 75 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(421)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")
        ElseIf Prozent >= 50 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(422)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = Übersetzen(423)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")
        End If
        frm_einzelstatistik.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds the same caption as the labels in Kadenz_Vorbereiten: "Dv" chords show only "( Stufe
    ''' )", all others show "Function ( Stufe )". Nummer is 1-based.
    ''' </summary>
    Public Function Get_Kadenz_Bezeichnung(ByVal Nummer As Integer) As String
        Get_Kadenz_Bezeichnung = ""
        If Aufgaben(Nummer).Funktionsbezeichnung = "Dv" Then
            Get_Kadenz_Bezeichnung = "( " & Aufgaben(Nummer).Stufe & " )"
        Else
            Get_Kadenz_Bezeichnung = Aufgaben(Nummer).Funktionsbezeichnung & " ( " & Aufgaben(Nummer).Stufe & " )"
        End If
    End Function

    ''' <summary>
    ''' True if any entry has the same TonNr and Vorzeichen; octave and Besonderheit are ignored.
    ''' </summary>
    Private Function Ist_Ton_Enthalten(ByVal Ton_Möglichkeiten() As md_harmonie.Ton_Info, ByVal Ton As md_harmonie.Ton_Info) As Boolean
        Ist_Ton_Enthalten = False
        For i = 0 To Ton_Möglichkeiten.Length - 1
            If Ton.Vorzeichen = Ton_Möglichkeiten(i).Vorzeichen And Ton.TonNr = Ton_Möglichkeiten(i).TonNr Then
                Ist_Ton_Enthalten = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Removes the first matching tone by copying the last element into its slot and shrinking the
    ''' array by one, so order is not kept. If the match is the only element left, it is not
    ''' removed; instead the flag is set to signal that all tones are covered.
    ''' </summary>
    Private Sub Ton_Aus_Liste_Entfernen(ByRef Liste_Der_Töne() As md_harmonie.Ton_Info, ByVal Zu_Entfernender_Ton As md_harmonie.Ton_Info, ByRef Schon_Alle_Entfernt As Boolean)
        For i = 0 To Liste_Der_Töne.Length - 1
            If Liste_Der_Töne(i).TonNr = Zu_Entfernender_Ton.TonNr And Liste_Der_Töne(i).Vorzeichen = Zu_Entfernender_Ton.Vorzeichen Then
                If Liste_Der_Töne.Length = 1 Then
                    Schon_Alle_Entfernt = True
                    Exit For
                ElseIf Liste_Der_Töne.Length = 2 Then
                    If i = 0 Then Liste_Der_Töne(0) = Liste_Der_Töne(1)
                    ReDim Preserve Liste_Der_Töne(0)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 3 Then
                    If i = 0 Then Liste_Der_Töne(0) = Liste_Der_Töne(2)
                    If i = 1 Then Liste_Der_Töne(1) = Liste_Der_Töne(2)
                    ReDim Preserve Liste_Der_Töne(1)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 4 Then
                    If i = 0 Then Liste_Der_Töne(0) = Liste_Der_Töne(3)
                    If i = 1 Then Liste_Der_Töne(1) = Liste_Der_Töne(3)
                    If i = 2 Then Liste_Der_Töne(2) = Liste_Der_Töne(3)
                    ReDim Preserve Liste_Der_Töne(2)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 5 Then
                    If i = 0 Then Liste_Der_Töne(0) = Liste_Der_Töne(4)
                    If i = 1 Then Liste_Der_Töne(1) = Liste_Der_Töne(4)
                    If i = 2 Then Liste_Der_Töne(2) = Liste_Der_Töne(4)
                    If i = 3 Then Liste_Der_Töne(3) = Liste_Der_Töne(4)
                    ReDim Preserve Liste_Der_Töne(3)
                    Exit For
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Must run before Kadenzen_Überprüfen, Get_Kadenz_Bezeichnung and Kadenzen_Deaktivieren. It
    ''' creates the TonsatzControl whose symbol positions place every label, and it allocates
    ''' Aufgaben.
    ''' </summary>
    Public Sub Kadenz_Vorbereiten()
        Dim i As Integer

        'mit TonsatzControl Notenkarte anzeigen
        TonsatzControl = New ctl_tonsatz
        With TonsatzControl
            .Location = New Point(0, 38 + frm_main.pnl_ts_header.Height - 1)
            .Height = 170
        End With

        'Konfig der Kadenz auslesen
        Umfang = frm_main.var_Kadenz.Umfang
        If Umfang = 0 Then
            Anzahl = 4
        End If
        If Umfang = 1 Then
            Anzahl = 8
        End If

        Randomize()
        Dim zu As New Random
        ' Geschlecht 0 or 1 is used directly; any larger value means a random choice between major
        ' and minor.
        If frm_main.var_Kadenz.Geschlecht < 2 Then
            Tongeschlecht = frm_main.var_Kadenz.Geschlecht
        Else
            Tongeschlecht = zu.Next(2)
        End If
        Tonart = 0

        Dim ve As Integer = frm_main.var_Kadenz.VZ_Maximum
        ' The lower bound is taken before ve may be lowered below.
        Dim ve1 As Integer = ve * -1
        'Setzt Max Vorzeichenanzahl auf 4 wegen Kadenz mit Moll-Dominante und Umfang =! 0
        If Tongeschlecht <> 0 Or (Umfang <> 0 And frm_main.var_Kadenz.VZ_Maximum > 2) Then
            ve = Math.Min(ve, 4)
        End If
        ' Random.Next excludes its upper bound, hence ve + 1. Example: VZ_Maximum 6 in minor gives
        ' Next(-6, 5), so the key ranges from -6 to 4.
        Tonart = zu.Next(ve1, ve + 1)


        'Aufgaben kreieren
        ReDim Aufgaben(Anzahl)
        ' The four-chord cadence is I-IV-V-I. The eight-chord form runs I, IV, VII, III, VI, II,
        ' V, I, with the minor versions using lower-case tonic and subdominant and a major D.
        If Tongeschlecht = 0 Then
            'Ton-Ausgangsgeschlecht = Dur
            If Umfang = 0 Then
                Aufgaben(1).Stufe = "I"
                Aufgaben(1).Funktionsbezeichnung = "T"

                Aufgaben(2).Stufe = "IV"
                Aufgaben(2).Funktionsbezeichnung = "S"

                Aufgaben(3).Stufe = "V"
                Aufgaben(3).Funktionsbezeichnung = "D"

                Aufgaben(4).Stufe = "I"
                Aufgaben(4).Funktionsbezeichnung = "T"
            Else
                Aufgaben(1).Stufe = "I"
                Aufgaben(1).Funktionsbezeichnung = "T"

                Aufgaben(2).Stufe = "IV"
                Aufgaben(2).Funktionsbezeichnung = "S"

                Aufgaben(3).Stufe = "VII"
                Aufgaben(3).Funktionsbezeichnung = "Dv"

                Aufgaben(4).Stufe = "III"
                Aufgaben(4).Funktionsbezeichnung = "Dp"

                Aufgaben(5).Stufe = "VI"
                Aufgaben(5).Funktionsbezeichnung = "Tp"

                Aufgaben(6).Stufe = "II"
                Aufgaben(6).Funktionsbezeichnung = "Sp"

                Aufgaben(7).Stufe = "V"
                Aufgaben(7).Funktionsbezeichnung = "D"

                Aufgaben(8).Stufe = "I"
                Aufgaben(8).Funktionsbezeichnung = "T"
            End If
        Else
            'Ton-Ausgangsgeschlecht = Moll
            If Umfang = 0 Then
                Aufgaben(1).Stufe = "I"
                Aufgaben(1).Funktionsbezeichnung = "t"

                Aufgaben(2).Stufe = "IV"
                Aufgaben(2).Funktionsbezeichnung = "s"

                Aufgaben(3).Stufe = "V"
                Aufgaben(3).Funktionsbezeichnung = "D"

                Aufgaben(4).Stufe = "I"
                Aufgaben(4).Funktionsbezeichnung = "t"
            Else
                Aufgaben(1).Stufe = "I"
                Aufgaben(1).Funktionsbezeichnung = "t"

                Aufgaben(2).Stufe = "IV"
                Aufgaben(2).Funktionsbezeichnung = "s"

                Aufgaben(3).Stufe = "VII"
                Aufgaben(3).Funktionsbezeichnung = "dP"

                Aufgaben(4).Stufe = "III"
                Aufgaben(4).Funktionsbezeichnung = "tP"

                Aufgaben(5).Stufe = "VI"
                Aufgaben(5).Funktionsbezeichnung = "sP"

                Aufgaben(6).Stufe = "II"
                Aufgaben(6).Funktionsbezeichnung = "Dv"

                Aufgaben(7).Stufe = "V"
                Aufgaben(7).Funktionsbezeichnung = "D"

                Aufgaben(8).Stufe = "I"
                Aufgaben(8).Funktionsbezeichnung = "t"
            End If
        End If

        'Tonstufen berechnen
        Dim bGeschlecht As Boolean
        ' Funktions_Töne takes the mode as a Boolean, True for minor.
        If Tongeschlecht = 0 Then bGeschlecht = False Else bGeschlecht = True
        For i = 1 To Anzahl
            Aufgaben(i).Töne = md_harmonie.Funktions_Töne(Aufgaben(i).Funktionsbezeichnung, "", Tonart, bGeschlecht)
        Next


        'Für ctl_Tonsatzgrundgerüst funktioneigenschaften vorbereiten
        Dim Funktionen() As ctl_tonsatz.Funktionseigenschaft
        ' Fills slots 1 to twice Anzahl with empty strings and a one-element Zusatz array, so no
        ' field handed to the control is Nothing; slot 0 keeps its defaults.
        ReDim Funktionen(Anzahl * 2)
        i = 0
        For i = 1 To Anzahl * 2
            Funktionen(i).Funktion = ""
            Funktionen(i).Basston = ""
            ReDim Funktionen(i).Zusatz(0)
            Funktionen(i).Zusatz(0) = ""
        Next
        i = 0


        'Tonsatz laden ( nur noch notenkarte )
        Dim Noten(Anzahl) As ctl_tonsatz.Noten_Info
        ' Must run before any ts_symbol_locations lookup below, because those positions place the
        ' caption and feedback labels.
        TonsatzControl.Load_Tonsatz_Manuell(Anzahl, "", Tonart, Tongeschlecht, 1, Noten, Funktionen, 11)
        frm_main.Controls.Add(TonsatzControl)


        'Aufnahme-Control vorbereiten und anzeigen
        frm_main.pnl_kad_aufschreiben_eingabe.Visible = True
        frm_main.pnl_kad_aufschreiben_eingabe.Location = New Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)
        frm_main.pnl_kad_aufschreiben_header.Visible = True
        frm_main.pnl_kad_aufschreiben_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)

        'Lösungs-Label ein/ausblenden für Aufgabe
        i = 0
        ' Each caption sits at its chord's symbol x-position, with width equal to the gap between
        ' the first two symbols; Kadenzen_Überprüfen sizes its feedback labels the same way.
        ReDim lbl_aufgaben(Anzahl)
        For i = 1 To Anzahl
            lbl_aufgaben(i) = New Label
            With lbl_aufgaben(i)
                .AutoSize = False
                .TextAlign = ContentAlignment.TopCenter
                .Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
                .Height = 40
                .BackColor = Color.Transparent
                .ForeColor = Color.Black
                .Location = New Point(TonsatzControl.ts_symbol_locations(i), 10)
                ' Same text rule as Get_Kadenz_Bezeichnung.
                If Aufgaben(i).Funktionsbezeichnung <> "Dv" Then
                    .Text = Aufgaben(i).Funktionsbezeichnung & " ( " & Aufgaben(i).Stufe & " )"
                Else
                    .Text = "( " & Aufgaben(i).Stufe & " )"

                End If
                frm_main.pnl_kad_aufschreiben_eingabe.Controls.Add(lbl_aufgaben(i))
            End With
        Next

        'Label 
        Dim lbl As New Label
        ' Translated text followed by the key name from the control, on a second line.
        lbl.Text = Übersetzen(424) & vbCr & TonsatzControl.Get_Tonart
        lbl.BackColor = Color.Transparent
        lbl.AutoSize = True
        lbl.Location = New Point(10, 10)
        frm_main.pnl_kad_aufschreiben_eingabe.Controls.Add(lbl)

    End Sub


End Module
