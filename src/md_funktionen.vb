' Runs a timed ear-training exercise on harmonic functions. fkt_Vorbereiten reads the settings
' from frm_main.var_Funktionen and picks a random key and a chord sequence that always opens with
' Funktionswahl(0). It then builds one label-and-dropdown cell per chord on
' frm_main.pnl_fkt_eingabe and fills the info grid. After fkt_starten, tmr_sekunden counts down
' each second; each time the count reaches zero, Play_Funktion sends MIDI note-ons for the next
' chord, and tmr_note_aus switches them off half a pause later. Fkt_Überprüfen stops both timers,
' scores every chord played so far and marks each cell. All state lives in module fields, so
' fkt_Vorbereiten must run before fkt_starten and before any check.
Imports Toub.Sound.Midi

Module md_funktionen
    ''' <summary>
    ''' Pool of function symbols the sequence is drawn from and every dropdown offers; each
    ''' fkt_Vorbereiten call rebuilds it with three, six, eight or nine entries depending on
    ''' difficulty and mode.
    ''' </summary>
    Private Funktionswahl() As ctl_tonsatz.Funktionseigenschaft
    ''' <summary>
    ''' Either 0 or 1; 0 selects the first symbol set and passes Minor = False to
    ''' md_harmonie.Funktions_Töne, while 1 selects the second set and Minor = True.
    ''' </summary>
    Private Tongeschlecht As Integer
    ''' <summary>
    ''' Drawn by Rand.Next(-7, 7), so it lies in -7..6; Get_Tonart turns it into the key text shown
    ''' in the grid.
    ''' </summary>
    Private Tonart As Integer

    ''' <summary>
    ''' One chord of the exercise: the chosen function, the tones md_harmonie returns for it, and
    ''' the Grundton text, which Add_Grundton_Lösungen fills in only once the chord is played.
    ''' </summary>
    Public Structure Aufgaben_Info
        Dim Funktion As ctl_tonsatz.Funktionseigenschaft
        Dim Ton() As md_harmonie.Ton_Info
        Dim Grundton As String
    End Structure

    ''' <summary>
    ''' Indexed 1..Anzahl like the control arrays; slot 0 is allocated but never used.
    ''' </summary>
    Private Aufgaben() As Aufgaben_Info

    Private Anzahl As Integer
    Private Pause As Integer
    ''' <summary>
    ''' Number of chords played so far, which is also the index of the chord sounding last; it is 0
    ''' until the first countdown ends, and it limits how many cells Fkt_Überprüfen scores.
    ''' </summary>
    Private Aktuelle_Funktion As Integer
    ''' <summary>
    ''' Seconds left until the next chord, mirrored in grid row 3 and on bar_fkt.
    ''' </summary>
    Private Verbleibende_Zeit As Integer
    ''' <summary>
    ''' With 0, each cell asks only for the function. With 1, a second dropdown per cell asks for
    ''' the bass tone, and the points double.
    ''' </summary>
    Private Anordnung As Integer

    ''' <summary>
    ''' Tones of the chord now sounding, kept so tmr_note_aus_Tick switches off exactly the pitches
    ''' Play_Funktion switched on.
    ''' </summary>
    Private Letzte_Töne() As md_harmonie.Ton_Info

    Private WithEvents tmr_sekunden As New Timer
    Private WithEvents tmr_note_aus As New Timer

    ''' <summary>
    ''' Indexed 1..Anzahl so the index equals the chord number on the label; element 0 stays
    ''' Nothing.
    ''' </summary>
    Private lbl_anzeige() As Label
    Private cbo_anzeige() As ComboBox
    Private cbo_umkehrung() As ComboBox

    Public Sub fkt_Vorbereiten()
        Anordnung = frm_main.var_Funktionen.Anordnung

        Controls_Freigeben(frm_main.pnl_fkt_eingabe)
        frm_main.pnl_fkt_eingabe.Controls.Clear()

        '1. Variablen aufbauen
        Anzahl = frm_main.var_Funktionen.Anzahl
        Pause = frm_main.var_Funktionen.Pause
        Aktuelle_Funktion = 0
        Verbleibende_Zeit = Pause

        ' Enabled followed by Stop leaves the timer configured but not running; Fkt_Überprüfen
        ' reads Enabled to detect a run in progress, so both timers must start out stopped here.
        With tmr_sekunden
            .Interval = 1000
            .Enabled = True
            .Stop()
        End With

        With tmr_note_aus
            ' Notes sound for half the pause: Pause = 6 gives 3000 ms, and Pause = 5 gives 2.5 *
            ' 1000 = 2500 ms.
            .Interval = (Pause / 2) * 1000
            .Enabled = True
            .Stop()
        End With

        Verbleibende_Zeit = Pause

        '2. Akkordfolge aufbauen
        Randomize()

        Dim i As Integer, j As Integer
        Dim Minor As Boolean
        Dim x As Integer, Y As Integer

        Dim Rand As New Random

        ' Setting 2 means either mode; Rand.Next(2) returns 0 or 1.
        If frm_main.var_Funktionen.Tongeschlecht = 2 Then
            Tongeschlecht = Rand.Next(2)
        Else
            Tongeschlecht = frm_main.var_Funktionen.Tongeschlecht
        End If

        ' Every pool keeps "T"/"t", "S"/"s" and "D" at indices 0..2, so Funktionswahl(0) is "T" or
        ' "t" at every difficulty.
        If frm_main.var_Funktionen.Schwierigkeit = 0 Then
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
        ElseIf frm_main.var_Funktionen.Schwierigkeit = 1 Then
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
                ReDim Funktionswahl(7)
                Funktionswahl(0).Funktion = "T"
                Funktionswahl(1).Funktion = "S"
                Funktionswahl(2).Funktion = "D"
                Funktionswahl(3).Funktion = "Tp"
                Funktionswahl(4).Funktion = "Sp"
                Funktionswahl(5).Funktion = "Dp"
                Funktionswahl(6).Funktion = "DD"
                Funktionswahl(7).Funktion = "Tg"
            Else
                ReDim Funktionswahl(8)
                Funktionswahl(0).Funktion = "t"
                Funktionswahl(1).Funktion = "s"
                Funktionswahl(2).Funktion = "D"
                Funktionswahl(3).Funktion = "tP"
                Funktionswahl(4).Funktion = "sP"
                Funktionswahl(5).Funktion = "dP"
                Funktionswahl(6).Funktion = "DD"
                Funktionswahl(7).Funktion = "tG"
                Funktionswahl(8).Funktion = "sn"
            End If
        End If

        ' Arrays dimensionieren
        ReDim lbl_anzeige(Anzahl), cbo_anzeige(Anzahl), cbo_umkehrung(Anzahl)

        '3. Akkordlabels erstellen
        x = 0
        ' Starting at -1 lets the first increment place chord 1 in column 0.
        Y = -1

        For i = 1 To Anzahl
            Y = Y + 1
            ' Four cells per row. Chord 4 sits at (9 + 3 * 190, 10) = (579, 10), and chord 5 wraps
            ' to column 0 of row 1 at (9, 80).
            If Y = 4 Then
                Y = 0
                x = x + 1
            End If

            lbl_anzeige(i) = New Label
            cbo_anzeige(i) = New ComboBox
            cbo_umkehrung(i) = New ComboBox
            With lbl_anzeige(i)
                .Width = 184
                .Height = 58
                .BackColor = Color.WhiteSmoke
                .ForeColor = Color.Black
                .TextAlign = ContentAlignment.TopCenter
                .Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
                .Location = New Point(9 + (Y * 190), 10 + (x * 70))
                .Text = md_language.Übersetzen(254) & " " & i.ToString
                .BorderStyle = BorderStyle.FixedSingle
            End With

            j = 0
            For j = 0 To Funktionswahl.Length - 1
                cbo_anzeige(i).Items.Add(Funktionswahl(j).Funktion)
            Next

            ' With Anordnung 0, the function dropdown spans most of the 184-px cell. Otherwise it
            ' shrinks to 124 px, so the 40-px bass-tone dropdown fits at offset 132.
            If Anordnung = 0 Then
                With cbo_anzeige(i)
                    .Width = 176
                    .Height = 21
                    .Location = New Point(lbl_anzeige(i).Left + 4, lbl_anzeige(i).Top + 20)
                    .DropDownStyle = ComboBoxStyle.DropDownList
                End With
            Else
                With cbo_anzeige(i)
                    .Width = 124
                    .Height = 21
                    .Location = New Point(lbl_anzeige(i).Left + 4, lbl_anzeige(i).Top + 20)
                    .DropDownStyle = ComboBoxStyle.DropDownList
                End With

                With cbo_umkehrung(i)
                    .Width = 40
                    .Height = 21
                    .Location = New Point(lbl_anzeige(i).Left + 128 + 4, lbl_anzeige(i).Top + 20)
                    .DropDownStyle = ComboBoxStyle.DropDownList
                End With

                ' The 21 entries come in groups of three per tone number 1..7, the same text ids
                ' Add_Grundton_Lösungen produces, so the selected text can be compared directly
                ' with Aufgaben(i).Grundton.
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(255))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(256))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(257))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(258))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(259))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(260))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(261))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(262))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(263))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(264))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(265))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(266))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(267))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(268))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(269))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(270))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(271))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(272))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(273))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(274))
                cbo_umkehrung(i).Items.Add(md_language.Übersetzen(275))

                frm_main.pnl_fkt_eingabe.Controls.Add(cbo_umkehrung(i))
                cbo_umkehrung(i).BringToFront()
            End If

            frm_main.pnl_fkt_eingabe.Controls.Add(lbl_anzeige(i))
            frm_main.pnl_fkt_eingabe.Controls.Add(cbo_anzeige(i))
            ' Labels and dropdowns share the panel and overlap, so the dropdowns are raised above
            ' their cell label.
            cbo_anzeige(i).BringToFront()
        Next

        ' The height covers the last row, whose index is x: Anzahl = 8 gives x = 1 and 10 + 70 +
        ' 68 = 148 px.
        frm_main.pnl_fkt_eingabe.Height = 10 + (x * 70) + 68

        '4. Funktionsfolge aufbauen
        ReDim Aufgaben(Anzahl)

        ' Random.Next excludes its upper bound, so the key number ranges from -7 to 6.
        Tonart = Rand.Next(-7, 7)
        Minor = False
        If Tongeschlecht = 0 Then
            Minor = False
        Else
            Minor = True
        End If

        ' Gives each pool entry a one-element Zusatz array, because Zusätze_Zusammenfügen reads
        ' Zusätze.Length and needs an existing array; Funktionswahl was just re-created, so that
        ' element keeps its default.
        For i = 0 To Funktionswahl.Length - 1
            ReDim Preserve Funktionswahl(i).Zusatz(0)
        Next

        i = 0

        ' Chord 1 is always Funktionswahl(0), so the sequence opens on "T" or "t" in the chosen
        ' key.
        Aufgaben(1).Funktion = Funktionswahl(0)
        Aufgaben(1).Ton = md_harmonie.Funktions_Töne(Aufgaben(1).Funktion.Funktion, Zusätze_Zusammenfügen(Aufgaben(1).Funktion.Zusatz), Tonart, Minor)

        For i = 2 To Anzahl
Neu_Wählen:
            ' Redraws until the symbol differs from the previous chord's, so no function repeats
            ' back to back; every pool has at least three entries, so an alternative always
            ' exists.
            Aufgaben(i).Funktion = Funktionswahl(Rand.Next(Funktionswahl.Length))
            If Aufgaben(i).Funktion.Funktion = Aufgaben(i - 1).Funktion.Funktion Then GoTo Neu_Wählen
            Aufgaben(i).Ton = md_harmonie.Funktions_Töne(Aufgaben(i).Funktion.Funktion, Zusätze_Zusammenfügen(Aufgaben(i).Funktion.Zusatz), Tonart, Minor)
        Next i

        '5. Anzeige aufbauen
        frm_main.grd_fkt_anzeige.Rows.Clear()
        ' Four grid rows are added in this order, and the tick handler writes into row 3, cells 1
        ' and 3, so the order must stay.
        Dim Desc(3) As String
        Desc(0) = md_language.Übersetzen(575)
        Desc(1) = Anzahl.ToString & " " & md_language.Übersetzen(574)
        Desc(2) = "Pause:"
        Desc(3) = Pause.ToString & " " & md_language.Übersetzen(314)
        frm_main.grd_fkt_anzeige.Rows.Add(Desc)

        Desc(0) = md_language.Übersetzen(317)
        If frm_main.var_Funktionen.Schwierigkeit = 0 Then
            Desc(1) = "T,S,D"
        ElseIf frm_main.var_Funktionen.Schwierigkeit = 1 Then
            Desc(1) = "T,S,D,Tp,Sp,Dp"
        Else
            Desc(1) = "T,S,D,Tp,Sp,Dp,Sn,tG,DD"
        End If
        Desc(2) = ""
        Desc(3) = ""
        frm_main.grd_fkt_anzeige.Rows.Add(Desc)

        Desc(0) = md_language.Übersetzen(276)
        Desc(1) = Get_Tonart()
        Desc(2) = ""
        Desc(3) = ""
        frm_main.grd_fkt_anzeige.Rows.Add(Desc)

        ' This is row 3; cell 1 stays empty until the tick handler writes the current chord number
        ' into it.
        Desc(0) = md_language.Übersetzen(277)
        Desc(1) = ""
        Desc(2) = md_language.Übersetzen(247)
        Desc(3) = Verbleibende_Zeit.ToString & " " & md_language.Übersetzen(314)
        frm_main.grd_fkt_anzeige.Rows.Add(Desc)

        frm_main.btn_starten.Enabled = True
        frm_main.btn_überprüfen.Enabled = False
        ' The bar counts down from Pause; the tick handler never assigns it more than Pause,
        ' because the reset to Pause + 1 is decremented before the next display.
        frm_main.bar_fkt.Maximum = Pause
        frm_main.bar_fkt.Value = Pause
    End Sub

    ''' <summary>
    ''' Only starts the countdown, so the first chord sounds after Pause seconds; the main menu
    ''' stays disabled until Fkt_Überprüfen.
    ''' </summary>
    Public Sub fkt_starten()
        tmr_sekunden.Start()
        frm_main.mnu_main.Enabled = False
    End Sub

    ''' <summary>
    ''' Chooses between two runs of 15 consecutive text ids: 278 + (Tonart + 7) for Tongeschlecht 0,
    ''' and 293 + (Tonart + 7) otherwise. For example, Tonart = -2 in mode 0 gives id 283, and a
    ''' value outside -7..7 returns "".
    ''' </summary>
    Private Function Get_Tonart() As String
        Dim strTon As String = ""

        If Tongeschlecht = 0 Then
            If Tonart = -7 Then strTon = md_language.Übersetzen(278)
            If Tonart = -6 Then strTon = md_language.Übersetzen(279)
            If Tonart = -5 Then strTon = md_language.Übersetzen(280)
            If Tonart = -4 Then strTon = md_language.Übersetzen(281)
            If Tonart = -3 Then strTon = md_language.Übersetzen(282)
            If Tonart = -2 Then strTon = md_language.Übersetzen(283)
            If Tonart = -1 Then strTon = md_language.Übersetzen(284)
            If Tonart = 0 Then strTon = md_language.Übersetzen(285)
            If Tonart = 1 Then strTon = md_language.Übersetzen(286)
            If Tonart = 2 Then strTon = md_language.Übersetzen(287)
            If Tonart = 3 Then strTon = md_language.Übersetzen(288)
            If Tonart = 4 Then strTon = md_language.Übersetzen(289)
            If Tonart = 5 Then strTon = md_language.Übersetzen(290)
            If Tonart = 6 Then strTon = md_language.Übersetzen(291)
            If Tonart = 7 Then strTon = md_language.Übersetzen(292)
        Else
            If Tonart = -7 Then strTon = md_language.Übersetzen(293)
            If Tonart = -6 Then strTon = md_language.Übersetzen(294)
            If Tonart = -5 Then strTon = md_language.Übersetzen(295)
            If Tonart = -4 Then strTon = md_language.Übersetzen(296)
            If Tonart = -3 Then strTon = md_language.Übersetzen(297)
            If Tonart = -2 Then strTon = md_language.Übersetzen(298)
            If Tonart = -1 Then strTon = md_language.Übersetzen(299)
            If Tonart = 0 Then strTon = md_language.Übersetzen(300)
            If Tonart = 1 Then strTon = md_language.Übersetzen(301)
            If Tonart = 2 Then strTon = md_language.Übersetzen(302)
            If Tonart = 3 Then strTon = md_language.Übersetzen(303)
            If Tonart = 4 Then strTon = md_language.Übersetzen(304)
            If Tonart = 5 Then strTon = md_language.Übersetzen(305)
            If Tonart = 6 Then strTon = md_language.Übersetzen(306)
            If Tonart = 7 Then strTon = md_language.Übersetzen(307)
        End If

        Return strTon
    End Function

    ''' <summary>
    ''' Joins the trimmed entries with commas, then cuts the trailing comma, so {" a", "b "} gives
    ''' "a,b" and an empty array gives "".
    ''' </summary>
    Private Function Zusätze_Zusammenfügen(ByVal Zusätze() As String) As String
        Dim i As Integer
        Dim strZusätze As String = ""

        If Zusätze.Length > 0 Then
            For i = 0 To Zusätze.Length - 1
                strZusätze = strZusätze & Trim(Zusätze(i)) & ","
            Next
            strZusätze = Trim(Mid(strZusätze, 1, Len(strZusätze) - 1))
        End If


        Return strZusätze
    End Function

    Public Sub Fkt_Überprüfen()
        ' A running timer means the sequence is unfinished, so the user must confirm cutting it
        ' short; on No the button is re-enabled and nothing is scored.
        If tmr_sekunden.Enabled = True Or tmr_note_aus.Enabled = True Then
            If MsgBox(md_language.Übersetzen(248), MsgBoxStyle.Information + MsgBoxStyle.YesNo, md_language.Übersetzen(141)) = MsgBoxResult.No Then
                frm_main.btn_überprüfen.Enabled = True
                Exit Sub
            End If
        End If

        frm_main.mnu_main.Enabled = True
        ' Notes of a function that is still sounding are switched off.
        If tmr_note_aus.Enabled = True Then tmr_note_aus_Tick(Nothing, Nothing)
        ' Both timers end stopped and disabled, so a later call sees no run in progress and skips
        ' the confirmation.
        tmr_sekunden.Stop()
        tmr_note_aus.Stop()
        tmr_sekunden.Enabled = False
        tmr_note_aus.Enabled = False

        Dim i As Integer
        Dim Richtige_Antworten As Integer = 0
        Dim Falsche_Antworten As Integer = 0

        frm_main.btn_starten.Enabled = False
        frm_main.btn_überprüfen.Enabled = False

        ' Only chords already played are scored; lbl_korrekt uses the same 1-based index as the
        ' cells.
        Dim lbl_korrekt(Aktuelle_Funktion) As Label
        Dim strFehlerort As String
        Dim Gesamtanzahl_Lösungen As Integer

        For i = 1 To Aktuelle_Funktion
            strFehlerort = ""

            ' A SelectedIndex of -1 means nothing was chosen, which counts as wrong and reports
            ' the expected symbol.
            If cbo_anzeige(i).SelectedIndex >= 0 Then
                If cbo_anzeige(i).SelectedItem = Aufgaben(i).Funktion.Funktion Then
                    Richtige_Antworten = Richtige_Antworten + 1
                ElseIf cbo_anzeige(i).SelectedItem.ToString = "tG" And Aufgaben(i).Funktion.Funktion = "sP" Then
                    Richtige_Antworten = Richtige_Antworten + 1
                ElseIf cbo_anzeige(i).SelectedItem.ToString = "sP" And Aufgaben(i).Funktion.Funktion = "tG" Then
                    Richtige_Antworten = Richtige_Antworten + 1
                ElseIf cbo_anzeige(i).SelectedItem.ToString = "Tg" And Aufgaben(i).Funktion.Funktion = "Dp" Then
                    Richtige_Antworten = Richtige_Antworten + 1
                ElseIf cbo_anzeige(i).SelectedItem.ToString = "Dp" And Aufgaben(i).Funktion.Funktion = "Tg" Then
                    Richtige_Antworten = Richtige_Antworten + 1
                Else
                    Falsche_Antworten = Falsche_Antworten + 1
                    strFehlerort = md_language.Übersetzen(308) & Aufgaben(i).Funktion.Funktion
                End If
            Else
                Falsche_Antworten = Falsche_Antworten + 1
                strFehlerort = md_language.Übersetzen(308) & Aufgaben(i).Funktion.Funktion
            End If

            ' In two-dropdown mode each cell earns a second point for the bass tone, compared as
            ' text with the Grundton stored when the chord was played.
            If Anordnung = 1 Then
                If cbo_umkehrung(i).SelectedItem = Aufgaben(i).Grundton Then
                    Richtige_Antworten = Richtige_Antworten + 1
                Else
                    Falsche_Antworten = Falsche_Antworten + 1
                    If Len(strFehlerort) > 0 Then strFehlerort = strFehlerort & " / "
                    strFehlerort = strFehlerort & md_language.Übersetzen(309) & Aufgaben(i).Grundton

                End If
            End If

            ' A non-empty error text turns the cell red and adds a small label with the expected
            ' answers; otherwise the cell turns green.
            If Len(strFehlerort) > 0 Then
                lbl_anzeige(i).BackColor = Color.OrangeRed

                lbl_korrekt(i) = New Label
                With lbl_korrekt(i)
                    .AutoSize = False
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Font = New Font("Microsoft Sans Serif", 8)
                    .Width = lbl_anzeige(i).Width - 2
                    .BackColor = Color.OrangeRed
                    .Location = New Point(lbl_anzeige(i).Location.X + 1, cbo_anzeige(i).Location.Y + cbo_anzeige(i).Height + 1)
                    ' Location is set first because Height is derived from it: the label fills
                    ' from just below the dropdown to 2 px above the cell bottom. With cell top 10
                    ' and height 58, and a 21-px dropdown at 30, it starts at 52 and is 68 - 52 -
                    ' 2 = 14 px tall.
                    .Height = (lbl_anzeige(i).Height + lbl_anzeige(i).Location.Y) - .Location.Y - 2
                    .Text = strFehlerort
                    .ForeColor = Color.Black
                    .BringToFront()
                End With
                frm_main.pnl_fkt_eingabe.Controls.Add(lbl_korrekt(i))
                lbl_korrekt(i).BringToFront()
            Else
                lbl_anzeige(i).BackColor = Color.LightGreen
            End If
        Next

        If Anordnung = 0 Then
            Gesamtanzahl_Lösungen = Anzahl
        Else
            Gesamtanzahl_Lösungen = Anzahl * 2
        End If

        ' The counted answers reach the total only when every chord was played, so a check during
        ' the run colours the played cells but opens no statistics window.
        If Falsche_Antworten + Richtige_Antworten = Gesamtanzahl_Lösungen Then
            frm_einzelstatistik.Aufgabentyp = 1
            frm_einzelstatistik.Gesamtpunkte = Gesamtanzahl_Lösungen
            frm_einzelstatistik.Erreichte_Punkte = Richtige_Antworten

            ' The quotient is a Double that is rounded when stored as Integer. For example, 6 of 8
            ' gives 12.5 * 6 = 75, the second tier, and 2 of 3 gives 66.67, stored as 67, the
            ' third tier.
            Dim erringprozent As Integer = 100 / Gesamtanzahl_Lösungen * Richtige_Antworten
            If erringprozent = 100 Then
                frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(310)
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-cool.png")
            ElseIf erringprozent >= 75 Then
                frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(311)
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley.png")
            ElseIf erringprozent >= 50 Then
                frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(312)
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-neutral.png")
            Else
                'Meldung
                frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(313)
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-sad.png")
            End If

            frm_einzelstatistik.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Each tick lowers the countdown and refreshes the grid and bar; at zero it advances to the
    ''' next chord, highlights its cell and plays it.
    ''' </summary>
    Private Sub tmr_sekunden_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr_sekunden.Tick
        Verbleibende_Zeit = Verbleibende_Zeit - 1

        frm_main.grd_fkt_anzeige.Rows(3).Cells(3).Value = Verbleibende_Zeit.ToString & " " & md_language.Übersetzen(314)
        frm_main.bar_fkt.Value = Verbleibende_Zeit

        If Verbleibende_Zeit = 0 Then
            ' The reset to Pause + 1 is decremented before being shown. With Pause = 4 the display
            ' reads 3, 2, 1, 0 before chord 1, then 4, 3, 2, 1, 0 before chord 2, so later chords
            ' are Pause + 1 seconds apart.
            Verbleibende_Zeit = Pause + 1
            Aktuelle_Funktion = Aktuelle_Funktion + 1
            frm_main.grd_fkt_anzeige.Rows(3).Cells(1).Value = md_language.Übersetzen(315) & " " & Aktuelle_Funktion.ToString

            ' All cells return to neutral before the current chord's cell is highlighted, so only
            ' one cell is blue.
            For i As Integer = 1 To Anzahl
                lbl_anzeige(i).BackColor = Color.WhiteSmoke
            Next

            lbl_anzeige(Aktuelle_Funktion).BackColor = Color.LightBlue

            ' After the last chord the countdown stops; tmr_note_aus still runs until its notes
            ' end.
            If Aktuelle_Funktion = Anzahl Then
                tmr_sekunden.Stop()
            End If

            Play_Funktion()
        End If
    End Sub

    ''' <summary>
    ''' Picks the text the bass dropdown lists for this tone: id = 255 + (TonNr - 1) * 3, plus 1 for
    ''' Vorzeichen 0, plus 2 for Vorzeichen 1, plus 0 for any other value. For example, TonNr 3 with
    ''' Vorzeichen 1 gives 263. It writes to the current chord, so Aktuelle_Funktion must already be
    ''' advanced.
    ''' </summary>
    Private Sub Add_Grundton_Lösungen(ByVal Ton As md_harmonie.Ton_Info)
        Dim strGrundtonVariable As String = ""

        If Ton.Vorzeichen = 0 Then
            If Ton.TonNr = 1 Then strGrundtonVariable = md_language.Übersetzen(256)
            If Ton.TonNr = 2 Then strGrundtonVariable = md_language.Übersetzen(259)
            If Ton.TonNr = 3 Then strGrundtonVariable = md_language.Übersetzen(262)
            If Ton.TonNr = 4 Then strGrundtonVariable = md_language.Übersetzen(265)
            If Ton.TonNr = 5 Then strGrundtonVariable = md_language.Übersetzen(268)
            If Ton.TonNr = 6 Then strGrundtonVariable = md_language.Übersetzen(271)
            If Ton.TonNr = 7 Then strGrundtonVariable = md_language.Übersetzen(274)
        ElseIf Ton.Vorzeichen = 1 Then
            If Ton.TonNr = 1 Then strGrundtonVariable = md_language.Übersetzen(257)
            If Ton.TonNr = 2 Then strGrundtonVariable = md_language.Übersetzen(260)
            If Ton.TonNr = 3 Then strGrundtonVariable = md_language.Übersetzen(263)
            If Ton.TonNr = 4 Then strGrundtonVariable = md_language.Übersetzen(266)
            If Ton.TonNr = 5 Then strGrundtonVariable = md_language.Übersetzen(269)
            If Ton.TonNr = 6 Then strGrundtonVariable = md_language.Übersetzen(272)
            If Ton.TonNr = 7 Then strGrundtonVariable = md_language.Übersetzen(275)
        Else
            If Ton.TonNr = 1 Then strGrundtonVariable = md_language.Übersetzen(255)
            If Ton.TonNr = 2 Then strGrundtonVariable = md_language.Übersetzen(258)
            If Ton.TonNr = 3 Then strGrundtonVariable = md_language.Übersetzen(261)
            If Ton.TonNr = 4 Then strGrundtonVariable = md_language.Übersetzen(264)
            If Ton.TonNr = 5 Then strGrundtonVariable = md_language.Übersetzen(267)
            If Ton.TonNr = 6 Then strGrundtonVariable = md_language.Übersetzen(270)
            If Ton.TonNr = 7 Then strGrundtonVariable = md_language.Übersetzen(273)
        End If

        Aufgaben(Aktuelle_Funktion).Grundton = strGrundtonVariable
    End Sub

    ''' <summary>
    ''' Letzte_Töne gets one slot more than the chord has tones. The last slot takes the first tone
    ''' marked Besonderheit = 1 at Oktave -2, and indices 0..Length-1 take the chord tones at Oktave
    ''' 0, so the second loop never overwrites that slot.
    ''' </summary>
    Private Sub Play_Funktion()
        ReDim Letzte_Töne(Aufgaben(Aktuelle_Funktion).Ton.Length)

        Dim i As Integer = 0
        'Bassnote extrahieren
        For i = 0 To Aufgaben(Aktuelle_Funktion).Ton.Length - 1
            If Aufgaben(Aktuelle_Funktion).Ton(i).Besonderheit = 1 Then
                Letzte_Töne(Letzte_Töne.Length - 1) = Aufgaben(Aktuelle_Funktion).Ton(i)
                Letzte_Töne(Letzte_Töne.Length - 1).Oktave = -2
                Add_Grundton_Lösungen(Aufgaben(Aktuelle_Funktion).Ton(i))
                Exit For
            End If
        Next

        For i = 0 To Aufgaben(Aktuelle_Funktion).Ton.Length - 1
            Letzte_Töne(i) = Aufgaben(Aktuelle_Funktion).Ton(i)
            Letzte_Töne(i).Oktave = 0
        Next

        For i = 0 To Letzte_Töne.Length - 1
            ' Pitches come from Get_MIDI_Tonhöhe with the same three fields tmr_note_aus_Tick
            ' uses, so each note-off matches a note-on.
            MidiPlayer.Play(New NoteOn(0, 0, Get_MIDI_Tonhöhe(Letzte_Töne(i).Oktave, Letzte_Töne(i).TonNr, Letzte_Töne(i).Vorzeichen), 127))
        Next

        ' The note-off timer runs for half the pause, so the chord ends well before the next one,
        ' which follows Pause + 1 seconds later.
        tmr_note_aus.Start()
    End Sub

    ''' <summary>
    ''' Also called directly from Fkt_Überprüfen with Nothing arguments, which it never reads;
    ''' stopping at the end makes it fire once per chord.
    ''' </summary>
    Private Sub tmr_note_aus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr_note_aus.Tick
        For i As Integer = 0 To Letzte_Töne.Length - 1
            MidiPlayer.Play(New NoteOff(0, 0, Get_MIDI_Tonhöhe(Letzte_Töne(i).Oktave, Letzte_Töne(i).TonNr, Letzte_Töne(i).Vorzeichen), 127))
        Next

        tmr_note_aus.Stop()
    End Sub
End Module
