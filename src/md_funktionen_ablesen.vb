''' <summary>
''' Runs a chord-function reading exercise. fkt_ablesen_vorbereiten draws a random key and a
''' sequence of chord functions, shows one note per chord in a ctl_tonsatz placed on frm_main, and
''' builds one function ComboBox per chord, plus a bass-tone ComboBox when Anordnung is 1.
''' fkt_Ablesen_Überprüfen compares the selections with the stored Aufgaben, colours each box,
''' writes the correct answer under wrong ones and reports the score through frm_einzelstatistik.
''' fkt_ablesen_zurücksetzen removes the control and the input boxes again. All three share the
''' module fields, so vorbereiten must run before a check, and the arrays are 1-based with slot 0
''' unused.
''' </summary>
Module md_funktionen_ablesen

    ''' <summary>
    ''' Tasks of the current round at indices 1 to Anzahl; slot 0 stays empty. Each holds the
    ''' function asked, its chord tones and the bass tone that counts as the answer.
    ''' </summary>
    Private Aufgaben() As Aufgaben_Info
    Private TonsatzControl As ctl_tonsatz
    ''' <summary>
    ''' Function labels on offer for the current difficulty and mode; random chords are drawn from
    ''' this list and the same list fills every function ComboBox.
    ''' </summary>
    Private Funktionswahl() As ctl_tonsatz.Funktionseigenschaft
    ''' <summary>
    ''' One box per chord at indices 1 to Anzahl, built by fkt_ablesen_vorbereiten and read by the
    ''' check; cbo_bass is filled only when Anordnung is 1.
    ''' </summary>
    Private cbo_funktion() As ComboBox
    Private cbo_bass() As ComboBox
    ''' <summary>
    ''' Drawn by r.Next(-4, 5), so it ranges from -4 to 4 inclusive, and is passed both to
    ''' md_harmonie.Funktions_Töne and to the notation control.
    ''' </summary>
    Private Tonart As Integer
    ''' <summary>
    ''' 0 for major, 1 for minor; a setting of 2 is resolved to one of these at random before it is
    ''' stored here.
    ''' </summary>
    Private Tongeschlecht As Integer
    Private Anzahl As Integer
    Private Schwierigkeit As Integer
    ''' <summary>
    ''' 0 asks only for the function, 1 also asks for the bass tone, which doubles the points
    ''' available.
    ''' </summary>
    Private Anordnung As Integer

    ' The settings form sets frm_main.var_Fkt_Ablesen with these; the module reads the numbers.
    Public Enum eigenschaft_tongeschlecht
        Dur = 0
        Moll = 1
        Dur_Moll = 2
    End Enum
    Public Enum eigenschaft_erschwernis
        Funktion_1 = 0
        Funktion_2 = 1
        funktion_3 = 2
    End Enum
    Public Enum eigenschaft_anordnung
        Funktionsbezeichnung = 0
        Funktionsbezeichnung_Basston = 1
    End Enum

    ''' <summary>
    ''' One chord of the exercise; Funktion.Basston holds the expected bass answer as a string that
    ''' the check compares with the bass ComboBox item text.
    ''' </summary>
    Structure Aufgaben_Info
        Dim Funktion As ctl_tonsatz.Funktionseigenschaft
        Dim Ton() As Ton_Info
        Dim Grundton As String
    End Structure

    ''' <summary>
    ''' Undoes fkt_ablesen_vorbereiten: the notation control is taken off frm_main and disposed, and
    ''' the input panel is emptied. Afterwards both ComboBox arrays are Nothing, so
    ''' fkt_Ablesen_Überprüfen must not run again until the exercise is prepared anew.
    ''' </summary>
    Public Sub fkt_ablesen_zurücksetzen()
        frm_main.Controls.Remove(TonsatzControl)
        If TonsatzControl IsNot Nothing Then TonsatzControl.Dispose()
        TonsatzControl = Nothing
        Controls_Freigeben(frm_main.pnl_fkt_ablesen_eingabe)
        frm_main.pnl_fkt_ablesen_eingabe.Controls.Clear()
        ReDim cbo_funktion(0)
        ReDim cbo_bass(0)
        cbo_funktion = Nothing
        cbo_bass = Nothing
    End Sub

    ''' <summary>
    ''' Scores the selections: each chord earns one point for the right function and, when Anordnung
    ''' is 1, one more for the right bass tone. Correct boxes turn light green; wrong or empty ones
    ''' turn orange-red and get a label 20 pixels below them showing the expected answer. The input
    ''' arrays and TonsatzControl must have been built by fkt_ablesen_vorbereiten.
    ''' </summary>
    Public Sub fkt_Ablesen_Überprüfen()
        Dim Fehler As Integer
        Dim i As Integer
        ' Sized Anzahl + 1 to match the 1-based task indices. fehllabel_bass carries the correct
        ' function text and fehllabel the correct bass tone.
        Dim fehllabel(Anzahl) As Label
        Dim fehllabel_bass(Anzahl) As Label
        Dim Gesamtpunkte As Integer
        Dim Erreichte_Punkte As Integer
        Dim Erfolg_in_Prozent As Integer

        Erreichte_Punkte = 0
        Fehler = 0
        For i = 1 To Anzahl
            ' The label is built for every chord but added to the panel only when the answer is
            ' wrong, so correct chords show nothing below their box.
            fehllabel_bass(i) = New Label
            fehllabel_bass(i).BackColor = Color.Transparent
            fehllabel_bass(i).Font = New Font("Microsoft Sans Serif", 8)
            fehllabel_bass(i).ForeColor = Color.Black
            fehllabel_bass(i).Location = New Point(cbo_funktion(i).Location.X, cbo_funktion(i).Location.Y + 20)
            fehllabel_bass(i).AutoSize = True

            'überprüfe funktion
            If cbo_funktion(i).SelectedIndex >= 0 Then
                ' The comparison is case-sensitive, so in minor "t" and "T" are different answers.
                If cbo_funktion(i).SelectedItem.ToString = Aufgaben(i).Funktion.Funktion Then
                    Erreichte_Punkte = Erreichte_Punkte + 1
                    cbo_funktion(i).BackColor = Color.LightGreen
                Else
                    ' tG and sp count as the same answer in either direction, as do Tg and Dp
                    ' below.
                    If cbo_funktion(i).SelectedItem.ToString = "tG" And Aufgaben(i).Funktion.Funktion = "sp" Then
                        Erreichte_Punkte = Erreichte_Punkte + 1
                        cbo_funktion(i).BackColor = Color.LightGreen
                    Else
                        If cbo_funktion(i).SelectedItem.ToString = "sp" And Aufgaben(i).Funktion.Funktion = "tG" Then
                            Erreichte_Punkte = Erreichte_Punkte + 1
                            cbo_funktion(i).BackColor = Color.LightGreen
                        Else
                            If cbo_funktion(i).SelectedItem.ToString = "Tg" And Aufgaben(i).Funktion.Funktion = "Dp" Then
                                Erreichte_Punkte = Erreichte_Punkte + 1
                                cbo_funktion(i).BackColor = Color.LightGreen
                            Else
                                If cbo_funktion(i).SelectedItem.ToString = "Dp" And Aufgaben(i).Funktion.Funktion = "Tg" Then
                                    Erreichte_Punkte = Erreichte_Punkte + 1
                                    cbo_funktion(i).BackColor = Color.LightGreen
                                Else
                                    Fehler = Fehler + 1
                                    cbo_funktion(i).BackColor = Color.OrangeRed
                                    fehllabel_bass(i).Text = Aufgaben(i).Funktion.Funktion
                                    frm_main.pnl_fkt_ablesen_eingabe.Controls.Add(fehllabel_bass(i))
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' An empty selection counts as an error just like a wrong one, so every chord adds
                ' exactly one to either the points or the errors.
                Fehler = Fehler + 1
                cbo_funktion(i).BackColor = Color.OrangeRed
                fehllabel_bass(i).Text = Aufgaben(i).Funktion.Funktion
                frm_main.pnl_fkt_ablesen_eingabe.Controls.Add(fehllabel_bass(i))
            End If

            'überprüfe basston
            If Anordnung = 1 Then
                ' The bass check runs only in the mode with bass boxes; in mode 0 cbo_bass is
                ' never built.
                fehllabel(i) = New Label
                fehllabel(i).BackColor = Color.Transparent
                fehllabel(i).Font = New Font("Microsoft Sans Serif", 8)
                fehllabel(i).ForeColor = Color.Black
                fehllabel(i).Location = New Point(cbo_bass(i).Location.X, cbo_bass(i).Location.Y + 20)
                fehllabel(i).AutoSize = True

                If cbo_bass(i).SelectedIndex >= 0 Then
                    ' Basston was stored via CStr of a tone's Besonderheit, so it matches only
                    ' when that text equals one of the item strings added in
                    ' fkt_ablesen_vorbereiten.
                    If cbo_bass(i).SelectedItem.ToString = Aufgaben(i).Funktion.Basston Then
                        Erreichte_Punkte = Erreichte_Punkte + 1
                        cbo_bass(i).BackColor = Color.LightGreen
                    Else
                        Fehler = Fehler + 1
                        cbo_bass(i).BackColor = Color.OrangeRed
                        fehllabel(i).Text = Aufgaben(i).Funktion.Basston
                        frm_main.pnl_fkt_ablesen_eingabe.Controls.Add(fehllabel(i))
                    End If
                Else
                    Fehler = Fehler + 1
                    cbo_bass(i).BackColor = Color.OrangeRed
                    fehllabel(i).Text = Aufgaben(i).Funktion.Basston
                    frm_main.pnl_fkt_ablesen_eingabe.Controls.Add(fehllabel(i))
                End If
            End If
        Next

        ' Example: Anzahl 4 gives 4 points in mode 0 and 8 in mode 1.
        If Anordnung = 0 Then
            Gesamtpunkte = Anzahl
        Else
            Gesamtpunkte = Anzahl * 2
        End If


        ' Disabled before the result is shown and whether or not the dialog appears, so the
        ' notation toolbar cannot be used after checking.
        TonsatzControl.ToolStrip1.Enabled = False
        ' The counts reach Gesamtpunkte when Anordnung is 0 or 1, since each check adds to exactly
        ' one of them; with any other value the bass checks are skipped while Gesamtpunkte is
        ' doubled, and no dialog appears.
        If Fehler + Erreichte_Punkte = Gesamtpunkte Then
            frm_einzelstatistik.Aufgabentyp = 5
            frm_einzelstatistik.Gesamtpunkte = Gesamtpunkte
            frm_einzelstatistik.Erreichte_Punkte = Erreichte_Punkte

            ' Computed in Double and rounded on assignment to Integer: 5 of 6 points gives 83.33,
            ' stored as 83 and rated good; 6 of 8 gives exactly 75, also rated good.
            Erfolg_in_Prozent = (100 / Gesamtpunkte) * Erreichte_Punkte
            ' Bands are 100, at least 75, at least 50 and below 50, each with its own text from
            ' md_language and its own image.
            If Erfolg_in_Prozent = 100 Then
                frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(310) 'Perfekt! Keinen Fehler gemacht!"
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")
            ElseIf Erfolg_in_Prozent >= 75 Then
                frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(311) '"Gut gemacht! Nur wenige Fehler."
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")
            ElseIf Erfolg_in_Prozent >= 50 Then
                frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(312) '"Ganz OK, aber du hast ziemlich viele Fehler gemacht!"
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")
            Else
                frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(313) '"Schlechte Leistung! Lass dir Zeit und versuche es nochmal!"
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")
            End If

            ' Shown modally, so the method returns only after the dialog is closed.
            frm_einzelstatistik.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Builds a new round: creates the notation control, settles mode, difficulty and key, draws
    ''' Anzahl chords, hands notes and functions to the control and lays out the input boxes under
    ''' it. Each chord after the first differs in function from its predecessor, and the single note
    ''' displayed per chord comes from ts_nächster_ton.
    ''' </summary>
    Public Sub fkt_ablesen_vorbereiten()
        Dim Schon_Alle_Entfernt As Boolean
        Dim i, k As Integer
        Dim lbl_description3, lbl_description4, lbl_key As Label
        Dim Minornoten As Boolean
        Dim Temp_Noten() As ctl_tonsatz.Noten_Info
        Dim Temp_Funktion_mit_Basston() As ctl_tonsatz.Funktionseigenschaft
        Dim r As Random
        Dim Töne_Eingrenzen() As Ton_Info

        TonsatzControl = New ctl_tonsatz
        With TonsatzControl
            .Location = New Point(0, 38 + (frm_main.pnl_ts_header.Height) - 1)
            .Height = 270
        End With

        Randomize()
        r = New Random

        'Tonart
        If frm_main.var_Fkt_Ablesen.Tongeschlecht = 2 Then
            ' r.Next(2) yields 0 or 1, so the Dur_Moll setting picks major or minor once per
            ' round.
            Tongeschlecht = r.Next(2)
        Else
            Tongeschlecht = frm_main.var_Fkt_Ablesen.Tongeschlecht
        End If

        Schwierigkeit = frm_main.var_Fkt_Ablesen.Schwierigkeit
        Anordnung = frm_main.var_Fkt_Ablesen.Anordnung


        ' Difficulty 0 offers three functions, 1 offers six and any other value ten. Minor lists
        ' use lower-case letters for the minor-chord functions but keep "D", "D7" and "DD"
        ' upper-case.
        If Schwierigkeit = 0 Then
            ReDim Funktionswahl(2)
            If Tongeschlecht = 0 Then
                Funktionswahl(0).Funktion = "T"
                Funktionswahl(1).Funktion = "S"
                Funktionswahl(2).Funktion = "D"
            Else
                Funktionswahl(0).Funktion = "t"
                Funktionswahl(1).Funktion = "s"
                Funktionswahl(2).Funktion = "D"
            End If
        ElseIf Schwierigkeit = 1 Then
            ReDim Funktionswahl(5)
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
        Else
            If Tongeschlecht = 0 Then
                ReDim Funktionswahl(9)
                Funktionswahl(0).Funktion = "T"
                Funktionswahl(1).Funktion = "S"
                Funktionswahl(2).Funktion = "D"
                Funktionswahl(3).Funktion = "D7"
                Funktionswahl(4).Funktion = "Tp"
                Funktionswahl(5).Funktion = "Sp"
                Funktionswahl(6).Funktion = "Dp"
                Funktionswahl(7).Funktion = "Dp7"
                Funktionswahl(8).Funktion = "DD"
                Funktionswahl(9).Funktion = "Tg"
            Else
                ReDim Funktionswahl(9)
                Funktionswahl(0).Funktion = "t"
                Funktionswahl(1).Funktion = "s"
                Funktionswahl(2).Funktion = "D"
                Funktionswahl(3).Funktion = "D7"
                Funktionswahl(4).Funktion = "tP"
                Funktionswahl(5).Funktion = "sP"
                Funktionswahl(6).Funktion = "dP"
                Funktionswahl(7).Funktion = "dP7"
                Funktionswahl(8).Funktion = "DD"
                Funktionswahl(9).Funktion = "sn"
            End If
        End If

        Anzahl = frm_main.var_Fkt_Ablesen.Anzahl
        Schwierigkeit = frm_main.var_Fkt_Ablesen.Schwierigkeit

        Tonart = r.Next(-4, 5)

        ' Anzahl + 1 slots; the round uses 1 to Anzahl, and Anzahl must be at least 1 because
        ' Aufgaben(1) is filled unconditionally.
        ReDim Aufgaben(Anzahl)

        Minornoten = False
        ' Minornoten tells md_harmonie.Funktions_Töne to spell chords in minor; it is simply
        ' Tongeschlecht = 1.
        If (Tongeschlecht = 0) Then
            Minornoten = False
        Else
            Minornoten = True
        End If

        i = 0
        ' Every function gets a one-entry Zusatz holding an empty string, so Zusätze_Zusammenfügen
        ' yields "" for it. This must precede the draws, since Zusätze_Zusammenfügen reads
        ' Zusatz.Length of each drawn function.
        For i = 0 To Funktionswahl.Length - 1
            ReDim Funktionswahl(i).Zusatz(0)
            Funktionswahl(i).Zusatz(0) = ""
        Next

        'zufällige funktionen mit basstonzusatz erstellen -----------------------------------

        i = 0
        ' Parallel to Aufgaben with the same 1-based layout: the displayed note and the function
        ' with its bass tone for each chord, handed to Load_Tonsatz_Manuell.
        ReDim Temp_Funktion_mit_Basston(Anzahl)
        ReDim Temp_Noten(Anzahl)


        'zufällige funktionen----------------------------------
        '1. ton (eigentlich neustes prozedere, aber bei erstem ton egal)

        Aufgaben(1).Funktion = Funktionswahl(0)
        ' The first chord is always Funktionswahl(0), the tonic T or t, so every sequence starts
        ' on the tonic.
        Aufgaben(1).Ton = md_harmonie.Funktions_Töne(Aufgaben(1).Funktion.Funktion, Zusätze_Zusammenfügen(Aufgaben(1).Funktion.Zusatz), Tonart, Minornoten)
        If Anordnung = 0 Then
            Aufgaben(1).Funktion.Basston = "1"
        Else
            ' Mode 1 takes the Besonderheit of a random chord tone as the answer; unlike later
            ' chords, the first bass is not checked against the displayed note.
            Aufgaben(1).Funktion.Basston = CStr(Aufgaben(1).Ton(r.Next(Aufgaben(1).Ton.Length)).Besonderheit)
        End If
        Temp_Funktion_mit_Basston(1) = Aufgaben(1).Funktion
        ' The displayed note for the first chord is chosen from all its tones, with none removed.
        Temp_Noten(1) = Convert_Notentyp(ts_nächster_ton(Aufgaben(1).Ton))

        'für 2. und folgende noten
        For i = 2 To Anzahl
            Schon_Alle_Entfernt = False

            'neue funktionen generieren
            Do
                ' Consecutive chords never share a function, and a chord the key cannot spell (one
                ' tone back, e.g. minor DD in key 4) is drawn again. Every Funktionswahl list has at
                ' least three entries, so the loop ends.
                Aufgaben(i).Funktion = Funktionswahl(r.Next(Funktionswahl.Length))
                Aufgaben(i).Ton = md_harmonie.Funktions_Töne(Aufgaben(i).Funktion.Funktion, Zusätze_Zusammenfügen(Aufgaben(i).Funktion.Zusatz), Tonart, Minornoten)
            Loop Until Aufgaben(i).Funktion.Funktion <> Aufgaben(i - 1).Funktion.Funktion And Aufgaben(i).Ton.Length > 1

            'ton festlegen
            Töne_Eingrenzen = Aufgaben(i).Ton.Clone
            ' In mode 0 the tone ts_get_ton_from_töne returns for 1 is removed from the copy
            ' before the displayed note is chosen, so with two to five tones it is never the note
            ' shown. Clone gives a separate array, so the ReDim Preserve inside
            ' Ton_Aus_Liste_Entfernen shrinks only Töne_Eingrenzen while Aufgaben(i).Ton keeps all
            ' tones.
            If Anordnung = 0 Then
                Ton_Aus_Liste_Entfernen(Töne_Eingrenzen, ts_get_ton_from_töne(1, Töne_Eingrenzen), Schon_Alle_Entfernt)
            End If
            Temp_Noten(i) = Convert_Notentyp(ts_nächster_ton(Töne_Eingrenzen))

            'basston festlegen
            If Anordnung = 0 Then
                Aufgaben(i).Funktion.Basston = "1"
            Else
                ' The bass answer is redrawn until it differs from the Besonderheit of the tone
                ' ts_nächster_ton picks from the full chord, which in this mode is also the
                ' displayed note; the loop ends once a tone with a different Besonderheit is
                ' drawn.
                Do
                    Aufgaben(i).Funktion.Basston = CStr(Aufgaben(i).Ton(r.Next(Aufgaben(i).Ton.Length)).Besonderheit)
                Loop Until Aufgaben(i).Funktion.Basston <> ts_nächster_ton(Aufgaben(i).Ton).Besonderheit.ToString
            End If
            Temp_Funktion_mit_Basston(i) = Aufgaben(i).Funktion
        Next
        ' The control receives notes and answers before the input boxes are built, since the box
        ' positions are read back from its ts_symbol_locations.
        TonsatzControl.Load_Tonsatz_Manuell(Anzahl, "", Tonart, Tongeschlecht, 4, Temp_Noten, Temp_Funktion_mit_Basston, 5)

        frm_main.Controls.Add(TonsatzControl)
        frm_main.pnl_fkt_ablesen_eingabe.Visible = True
        ' The input panel starts one pixel above the control's bottom edge, so the boxes sit
        ' directly under the notation.
        frm_main.pnl_fkt_ablesen_eingabe.Location = New Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)
        frm_main.pnl_fkt_ablesen_header.Visible = True
        frm_main.pnl_fkt_ablesen_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)

        'basstonzusatz_oberklasse-----------------------------------------------------------------------------------------

        If Anordnung = 1 Then
            i = 0
            ' Bass boxes go at Y 50, below the function boxes at Y 5, each at the X of its chord
            ' symbol.
            ReDim cbo_bass((Anzahl))
            For i = 1 To Anzahl
                cbo_bass(i) = New ComboBox
                With cbo_bass(i)
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Width = 50
                    .Location = New Point(TonsatzControl.ts_symbol_locations(i), 50)
                    .BackColor = Color.White

                    ' Items 1, 3 and 5 are always offered; difficulty 2 adds 6 and 7. Their text
                    ' is what the check compares with Basston.
                    .Items.Add("1")
                    .Items.Add("3")
                    .Items.Add("5")

                    If Schwierigkeit = 2 Then .Items.Add("6")
                    If Schwierigkeit = 2 Then .Items.Add("7")
                End With

                frm_main.pnl_fkt_ablesen_eingabe.Controls.Add(cbo_bass(i))
                cbo_bass(i).BringToFront()
            Next

            ' The caption fills the space left of the first chord column, right-aligned, and takes
            ' its height from cbo_bass(1).
            lbl_description4 = New Label
            With (lbl_description4)
                .AutoSize = False
                .Height = cbo_bass(1).Height
                .Width = TonsatzControl.ts_symbol_locations(1) - 2
                .TextAlign = ContentAlignment.MiddleRight
                .Location = New Point(0, 50)
                .Text = md_language.Übersetzen(316)
            End With
            frm_main.pnl_fkt_ablesen_eingabe.Controls.Add(lbl_description4)
        End If

        'funktion oberdreieck-----------------------------------------------------------------------------------------------

        i = 0
        ' Every function box lists Funktionswahl in the same order, so any function that can be
        ' drawn is selectable.
        ReDim cbo_funktion(Anzahl)
        For i = 1 To Anzahl
            cbo_funktion(i) = New ComboBox
            With cbo_funktion(i)
                .DropDownStyle = ComboBoxStyle.DropDownList
                .Width = 50
                .Location = New Point(TonsatzControl.ts_symbol_locations(i), 5)
                .BackColor = Color.White

                k = 0
                For k = 0 To Funktionswahl.Length - 1
                    .Items.Add(Funktionswahl(k).Funktion)
                Next
            End With

            frm_main.pnl_fkt_ablesen_eingabe.Controls.Add(cbo_funktion(i))
            cbo_funktion(i).BringToFront()
        Next

        lbl_description3 = New Label
        With (lbl_description3)
            .AutoSize = False
            .Height = cbo_funktion(1).Height
            .Width = TonsatzControl.ts_symbol_locations(1) - 2
            .TextAlign = ContentAlignment.MiddleRight
            .Location = New Point(0, 5)
            .Text = md_language.Übersetzen(317)
        End With
        frm_main.pnl_fkt_ablesen_eingabe.Controls.Add(lbl_description3)

        frm_main.pnl_fkt_ablesen_header.Visible = True
        frm_main.pnl_fkt_ablesen_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)

        TonsatzControl.ts_lösen()

        ' The key name from the control is shown at the panel's top left and brought in front of
        ' the boxes.
        lbl_key = New Label
        lbl_key.Location = New Point(10, 10)
        lbl_key.BackColor = Color.Transparent
        lbl_key.ForeColor = Color.Black
        lbl_key.Font = New Font("Arial", 8, FontStyle.Bold)
        lbl_key.AutoSize = True
        lbl_key.Text = TonsatzControl.Get_Tonart

        frm_main.pnl_fkt_ablesen_eingabe.Controls.Add(lbl_key)
        lbl_key.BringToFront()

    End Sub

    ''' <summary>
    ''' Copies octave and accidental across and maps TonNr to Tonhöhe; other Ton_Info fields such as
    ''' Besonderheit are dropped.
    ''' </summary>
    Private Function Convert_Notentyp(ByVal NotenEin As md_harmonie.Ton_Info) As ctl_tonsatz.Noten_Info
        Return New ctl_tonsatz.Noten_Info With {.Oktave = NotenEin.Oktave, .Tonhöhe = NotenEin.TonNr, .Vorzeichen = NotenEin.Vorzeichen}
    End Function

    ''' <summary>
    ''' Picks from the given chord tones the one to display and sets its octave. Each tone is tried
    ''' in octaves 0 and 1; only pitches from grenzton_2 to grenzton_1 are considered, and of those
    ''' only pitches at or below mittlerer_ton count. The tone whose best such pitch lies closest
    ''' below mittlerer_ton wins, with Oktave set to the octave that gave that pitch. Lists of one
    ''' to four tones are handled.
    ''' </summary>
    Private Function ts_nächster_ton(ByVal ts_verfügbare_töne() As Ton_Info) As Ton_Info
        Dim i As Integer
        Dim iOkt As Integer
        Dim groesse_dreiklang As Integer
        Dim diff_ton() As Integer
        Dim oktave_ton() As Integer
        Dim ton_zieloktave As Integer
        Dim grenzton_1 As Byte
        Dim grenzton_2 As Byte
        Dim mittlerer_ton As Byte

        ts_nächster_ton = New Ton_Info

        grenzton_1 = md_h1.Get_MIDI_Tonhöhe(1, 1, 0)
        grenzton_2 = md_h1.Get_MIDI_Tonhöhe(-1, 1, 0)
        mittlerer_ton = md_h1.Get_MIDI_Tonhöhe(1, 5, 0)

        'ton mit kleinster abweichung zum zielton suchen

        groesse_dreiklang = 0

        ' Indices 1 to Length mirror tones 0 to Length - 1; 1000 marks a tone with no qualifying
        ' pitch, so it never wins against one that has.
        ReDim diff_ton(ts_verfügbare_töne.Length)
        ReDim oktave_ton(ts_verfügbare_töne.Length)
        For i = 1 To ts_verfügbare_töne.Length
            diff_ton(i) = 1000
        Next

        ' Octave 1 is tried after octave 0, and an equal distance there replaces the earlier one.
        For iOkt = 0 To 1 'oktaven durchlaufen--------------------------------------------------------------------------------------
            i = 0
            For i = 1 To ts_verfügbare_töne.Length 'töne durchlaufen--------------------------------------------------------------
                If (md_h1.Get_MIDI_Tonhöhe(iOkt, ts_verfügbare_töne(i - 1).TonNr, ts_verfügbare_töne(i - 1).Vorzeichen) >= grenzton_2 And _
                    md_h1.Get_MIDI_Tonhöhe(iOkt, ts_verfügbare_töne(i - 1).TonNr, ts_verfügbare_töne(i - 1).Vorzeichen) <= grenzton_1) Then

                    ' MIDI numbers count semitones: a pitch 3 semitones below mittlerer_ton gives
                    ' 3, while one above it gives a negative value and is ignored.
                    ton_zieloktave = Val(mittlerer_ton) - Val(md_h1.Get_MIDI_Tonhöhe(iOkt, ts_verfügbare_töne(i - 1).TonNr, ts_verfügbare_töne(i - 1).Vorzeichen))
                    If ton_zieloktave >= 0 Then     'nur wenn tön aufwärts vergleichen (positiv)
                        If ton_zieloktave <= diff_ton(i) Then
                            diff_ton(i) = ton_zieloktave
                            oktave_ton(i) = iOkt
                        End If
                    End If

                End If

            Next

        Next

        ' A single tone is returned directly with the octave recorded for it, 0 if none qualified.
        If ts_verfügbare_töne.Length = 1 Then
            ts_nächster_ton = ts_verfügbare_töne(0)
            ts_nächster_ton.Oktave = oktave_ton(1)

        ElseIf ts_verfügbare_töne.Length = 2 Then
            ' With two tones a tie goes to the first.
            If diff_ton(2) >= diff_ton(1) Then
                ts_nächster_ton = ts_verfügbare_töne(0)
                ts_nächster_ton.Oktave = oktave_ton(1)
            Else
                ts_nächster_ton = ts_verfügbare_töne(1)
                ts_nächster_ton.Oktave = oktave_ton(2)
            End If

        ElseIf ts_verfügbare_töne.Length = 3 Then
            ' With three or four tones a tone is taken only when its distance is strictly below
            ' all the others.
            If diff_ton(3) < diff_ton(1) And diff_ton(3) < diff_ton(2) Then
                ts_nächster_ton = ts_verfügbare_töne(2)
                ts_nächster_ton.Oktave = oktave_ton(3)
            ElseIf diff_ton(1) < diff_ton(3) And diff_ton(1) < diff_ton(2) Then
                ts_nächster_ton = ts_verfügbare_töne(0)
                ts_nächster_ton.Oktave = oktave_ton(1)
            ElseIf diff_ton(2) < diff_ton(1) And diff_ton(2) < diff_ton(3) Then
                ts_nächster_ton = ts_verfügbare_töne(1)
                ts_nächster_ton.Oktave = oktave_ton(2)
            End If

        ElseIf ts_verfügbare_töne.Length = 4 Then
            If diff_ton(1) < diff_ton(2) And diff_ton(1) < diff_ton(3) And diff_ton(1) < diff_ton(4) Then
                ts_nächster_ton = ts_verfügbare_töne(0)
                ts_nächster_ton.Oktave = oktave_ton(1)
            ElseIf diff_ton(2) < diff_ton(1) And diff_ton(2) < diff_ton(3) And diff_ton(2) < diff_ton(4) Then
                ts_nächster_ton = ts_verfügbare_töne(1)
                ts_nächster_ton.Oktave = oktave_ton(2)
            ElseIf diff_ton(3) < diff_ton(1) And diff_ton(3) < diff_ton(2) And diff_ton(3) < diff_ton(4) Then
                ts_nächster_ton = ts_verfügbare_töne(2)
                ts_nächster_ton.Oktave = oktave_ton(3)
            ElseIf diff_ton(4) < diff_ton(1) And diff_ton(4) < diff_ton(3) And diff_ton(4) < diff_ton(2) Then
                ts_nächster_ton = ts_verfügbare_töne(3)
                ts_nächster_ton.Oktave = oktave_ton(4)
            End If
        End If

    End Function

    ''' <summary>
    ''' Joins the entries with commas after trimming each and drops the final comma: {"7", " 9"}
    ''' gives "7,9", and {""} gives "," cut to "". An empty array also returns "".
    ''' </summary>
    Private Function Zusätze_Zusammenfügen(ByVal Zusätze() As String) As String

        Zusätze_Zusammenfügen = ""
        If Zusätze.Length > 0 Then
            For i = 0 To Zusätze.Length - 1
                Zusätze_Zusammenfügen = Zusätze_Zusammenfügen & Trim(Zusätze(i)) & ","
            Next
            Zusätze_Zusammenfügen = Trim(Mid(Zusätze_Zusammenfügen, 1, Len(Zusätze_Zusammenfügen) - 1))
        End If

    End Function

    ''' <summary>
    ''' Removes the first tone equal in TonNr and Vorzeichen, octave ignored, by moving the last
    ''' tone into its slot and shrinking the array by one, so order is not kept: removing A from A,
    ''' B, C leaves C, B. A one-tone list stays as it is and sets Schon_Alle_Entfernt; lists of six
    ''' or more tones, or lists without a match, come back unchanged.
    ''' </summary>
    Private Sub Ton_Aus_Liste_Entfernen(ByRef Liste_Der_Töne() As Ton_Info, ByVal Zu_Entfernender_Ton As Ton_Info, ByRef Schon_Alle_Entfernt As Boolean)

        For i = 0 To Liste_Der_Töne.Length - 1
            If (Liste_Der_Töne(i).TonNr = Zu_Entfernender_Ton.TonNr And Liste_Der_Töne(i).Vorzeichen = _
                Zu_Entfernender_Ton.Vorzeichen) Then

                If Liste_Der_Töne.Length = 1 Then
                    Schon_Alle_Entfernt = True
                    Exit For
                ElseIf Liste_Der_Töne.Length = 2 Then
                    If i = 0 Then Liste_Der_Töne(0) = Liste_Der_Töne(1)
                    ReDim Preserve Liste_Der_Töne(0)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 3 Then
                    ' When the match is already the last tone, no copy is needed and the shrink
                    ' alone drops it.
                    If i = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(2)
                    ElseIf i = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(2)
                    End If
                    ReDim Preserve Liste_Der_Töne(1)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 4 Then
                    If i = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(3)
                    ElseIf i = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(3)
                    ElseIf i = 2 Then
                        Liste_Der_Töne(2) = Liste_Der_Töne(3)
                    End If
                    ReDim Preserve Liste_Der_Töne(2)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 5 Then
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
                    Exit For
                Else
                    Exit Sub
                End If
            End If
        Next

    End Sub

End Module
