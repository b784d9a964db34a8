''' <summary>
''' Runs a chord ear-training round on frm_main. Akk_Vorbereiten builds one label and name combo per
''' chord on the panel, plus an inversion combo when Anordnung is 1, fills the summary grid and
''' generates every chord with Create_Akkord. Akk_Starten enables Timer1, which counts down the
''' pause in one-second ticks. When the pause reaches zero, Timer1 advances Aktuelles_Akkorde and
''' hands over to Timer2, which plays the chord's MIDI notes step by step according to Spielmodus,
''' tracked in Akt_Modus, and then returns control to Timer1. Akk_Überprüfen stops both timers,
''' grades every chord played so far against the stored solutions and shows the score dialog. All
''' state is held in module-level fields that Akk_Vorbereiten resets, so it is meant to run first.
''' </summary>
Module md_akkorde
    ''' <summary>
    ''' Holds one generated chord. Lösung is the 1-based position of its name in
    ''' var_Akkorde.Auswahl, and MIDI_Noten holds the absolute note numbers after inversion and
    ''' transposition. Umkehrung is the inversion count, from 0 up to the note count minus one, and
    ''' is compared directly with the inversion combo's SelectedIndex.
    ''' </summary>
    Structure Akkord_Info
        Dim Lösung As Integer
        Dim MIDI_Noten() As Byte
        Dim Umkehrung As Integer
    End Structure

    ''' <summary>
    ''' Number of chords in the round. Every per-chord array is sized Anzahl + 1 and is used from
    ''' index 1.
    ''' </summary>
    Private Anzahl As Integer
    ''' <summary>
    ''' 1-based index of the chord being played or last played. It is 0 until the first countdown
    ''' ends, and it also limits how many chords Akk_Überprüfen grades.
    ''' </summary>
    Private Aktuelles_Akkorde As Integer
    ''' <summary>
    ''' Seconds left in the current pause, shown in grid row 3 and on bar_akk_zeit.
    ''' </summary>
    Private Verbleibende_Zeit As Integer
    ''' <summary>
    ''' Seeded from the day of the year plus the current milliseconds. It picks the chord names, the
    ''' inversions and the transposition.
    ''' </summary>
    Private Zufall As New System.Random(Today.DayOfYear + Now.Millisecond)
    ''' <summary>
    ''' Playback pattern 0 to 3, evaluated by Timer2_Tick and copied from the settings in
    ''' Akk_Vorbereiten.
    ''' </summary>
    Private Spielmodus As Integer
    ''' <summary>
    ''' Step counter of the Timer2 state machine, reset to 0 before each chord.
    ''' </summary>
    Private Akt_Modus As Integer

    Private Akkorde() As Akkord_Info

    Private lbl_anzeige() As Label
    Private cbo_anzeige() As ComboBox
    Private cbo_umkehrung() As ComboBox

    Private Anordnung As Integer    'Akkordform (Dur/Moll, ...)  oder Umkehrung
    Private Lautstärke As Byte = 127    'Legt die Lautstärke der Akkorde fest
    ''' <summary>
    ''' Milliseconds between single notes. Abstand2 is the longer hold for the last note or for the
    ''' whole chord.
    ''' </summary>
    Private Abstand1 As Integer = 1000
    Private Abstand2 As Integer = 2000

    ''' <summary>
    ''' Timer1 ticks once per second for the countdown, and Timer2 steps through the notes. During
    ''' playback one stops when the other starts.
    ''' </summary>
    Private WithEvents Timer1 As New Timer
    Private WithEvents Timer2 As New Timer

    Sub Akk_Vorbereiten()
        Dim toString As String = ""
        Dim Z As Integer
        Dim i As Integer
        Dim Temp() As String
        Dim Spalte As Integer

        ' Resets the playback position so a new round begins before its first chord.
        Akt_Modus = 0
        Aktuelles_Akkorde = 0
        Verbleibende_Zeit = frm_main.var_Akkorde.Pause
        Anordnung = frm_main.var_Akkorde.Anordnung
        Spielmodus = frm_main.var_Akkorde.Spielmodus

        Anzahl = frm_main.var_Akkorde.Anzahl
        ' Controls from a previous round are removed from the panel and the grid is emptied before
        ' everything is rebuilt.
        Controls_Freigeben(frm_main.pnl_akk_eingabe)
        frm_main.pnl_akk_eingabe.Controls.Clear()
        frm_main.grd_akk_anzeige.Rows.Clear()

        ' Index 0 of each array stays unused. Controls are created for 1 to Anzahl so they line up
        ' with Akkorde().
        ReDim lbl_anzeige(Anzahl)
        ReDim cbo_anzeige(Anzahl)
        ReDim cbo_umkehrung(Anzahl)
        Dim Zeile As Integer = 0
        ' Starts at -1 so the first increment puts chord 1 in column 0.
        Spalte = -1

        For i = 1 To Anzahl
            ' Chords are laid out four per row. For chord 6 the column runs 0,1,2,3,0,1 and the
            ' row increases at chord 5, so its box lands at (199, 80).
            Spalte = Spalte + 1
            If Spalte = 4 Then
                Spalte = 0
                Zeile = Zeile + 1
            End If

            'Neue Controls hinzufügen
            lbl_anzeige(i) = New Label
            cbo_anzeige(i) = New ComboBox
            cbo_umkehrung(i) = New ComboBox

            'Control "Anzeige"
            With lbl_anzeige(i)
                .Width = 184
                .Height = 58
                .BackColor = Color.WhiteSmoke
                .ForeColor = Color.Black
                .TextAlign = ContentAlignment.TopCenter
                .Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
                .Location = New Point(9 + Spalte * 190, 10 + Zeile * 70)
                .Text = Übersetzen(242) & " " & i.ToString
                .BorderStyle = BorderStyle.FixedSingle
            End With

            ' Item is indexed from 1, so the combo's SelectedIndex 0 corresponds to Lösung 1 when
            ' checking.
            For Z = 1 To frm_main.var_Akkorde.Auswahl.Count   'Die Akkordbezeichnungen in die ComboBoxen einfügen
                cbo_anzeige(i).Items.Add(frm_main.var_Akkorde.Auswahl.Item(Z))
            Next

            'Control "Combo"
            If Anordnung = 0 Then
                ' Without inversions the name combo spans almost the whole label.
                cbo_anzeige(i).Width = 176
                cbo_anzeige(i).Height = 21
                cbo_anzeige(i).Location = New Point(lbl_anzeige(i).Left + 4, lbl_anzeige(i).Top + 20)

                cbo_anzeige(i).DropDownStyle = ComboBoxStyle.DropDownList
            Else
                ' With inversions the name combo narrows to 124 so the 40-wide inversion combo
                ' fits beside it at offset 132.
                cbo_anzeige(i).Width = 124
                cbo_anzeige(i).Height = 21
                cbo_anzeige(i).Location = New Point(lbl_anzeige(i).Left + 4, lbl_anzeige(i).Top + 20)

                cbo_anzeige(i).DropDownStyle = ComboBoxStyle.DropDownList


                'Control "Umkehrung"
                cbo_umkehrung(i).Width = 40
                cbo_umkehrung(i).Height = 21
                cbo_umkehrung(i).Location = New Point(lbl_anzeige(i).Left + 128 + 4, lbl_anzeige(i).Top + 20)
                cbo_umkehrung(i).DropDownStyle = ComboBoxStyle.DropDownList

                ' The first entry, at index 0, matches Umkehrung 0, and "1" to "3" match
                ' inversions 1 to 3, so SelectedIndex can be compared directly.
                cbo_umkehrung(i).Items.Add(Übersetzen(243))
                cbo_umkehrung(i).Items.Add("1")
                cbo_umkehrung(i).Items.Add("2")
                cbo_umkehrung(i).Items.Add("3")

                frm_main.pnl_akk_eingabe.Controls.Add(cbo_umkehrung(i))
                ' The label is added to the panel afterwards, so without BringToFront it would
                ' cover this combo.
                cbo_umkehrung(i).BringToFront()
            End If

            'Neue Controls anzeigen
            frm_main.pnl_akk_eingabe.Controls.Add(lbl_anzeige(i))
            frm_main.pnl_akk_eingabe.Controls.Add(cbo_anzeige(i))

            cbo_anzeige(i).BringToFront()
        Next

        ' Covers the last row: a 10-pixel top margin, 70 per earlier row and 68 for the row
        ' itself. A single row of four chords gives 78.
        frm_main.pnl_akk_eingabe.Height = (10 + (Zeile * 70) + 68)  'Größe des Panels anpassen

        toString = ""

        ' Builds a comma list of all selectable names for grid row 1. The Mid call below removes
        ' the trailing ", ", which assumes at least one name is selected.
        For Z = 1 To frm_main.var_Akkorde.Auswahl.Count
            toString = toString + frm_main.var_Akkorde.Auswahl.Item(Z) + ", "
        Next

        frm_main.btn_starten.Enabled = True
        frm_main.btn_überprüfen.Enabled = False
        ' The progress bar counts down from the pause length in seconds.
        frm_main.bar_akk_zeit.Maximum = frm_main.var_Akkorde.Pause
        frm_main.bar_akk_zeit.Value = frm_main.var_Akkorde.Pause

        ' Four summary rows are added. Row index 3 is later updated by Timer1_Tick, with cell 1
        ' holding the current chord and cell 3 the remaining time, so the row order matters.
        ReDim Temp(3)
        Temp(0) = Übersetzen(71)
        Temp(1) = Anzahl.ToString & " " & Übersetzen(576)
        Temp(2) = Übersetzen(42)
        Temp(3) = frm_main.var_Akkorde.Pause.ToString & " " & Übersetzen(43)
        frm_main.grd_akk_anzeige.Rows.Add(Temp)

        Temp(0) = Übersetzen(236)
        Temp(1) = Mid(toString, 1, Len(toString) - 2)
        Temp(2) = ""
        Temp(3) = ""
        frm_main.grd_akk_anzeige.Rows.Add(Temp)

        Temp(0) = Übersetzen(245)
        If frm_main.var_Akkorde.Anordnung = 0 Then
            Temp(1) = Übersetzen(215)
        Else
            Temp(1) = Übersetzen(216)
        End If
        Temp(2) = ""
        Temp(3) = ""
        frm_main.grd_akk_anzeige.Rows.Add(Temp)

        Temp(0) = Übersetzen(246)
        Temp(1) = ""

        Temp(2) = Übersetzen(247)
        Temp(3) = Verbleibende_Zeit.ToString & " " & Übersetzen(43)
        frm_main.grd_akk_anzeige.Rows.Add(Temp)

        ' Timer1 ticks in seconds, and Timer2 starts with the short note spacing.
        Timer1.Interval = 1000
        Timer2.Interval = Abstand1

        ' Both timers are halted, so preparing a new round also stops any running countdown or
        ' playback.
        Timer1.Enabled = False
        Timer1.Stop()
        Timer2.Enabled = False
        Timer2.Stop()

        Randomize()


        ' Chords are generated up front, one per slot from 1 to Anzahl, so playback and grading
        ' use the same stored solutions.
        ReDim Akkorde(Anzahl)
        For Z = 1 To Anzahl
            Akkorde(Z) = Create_Akkord()
        Next

        ' Row 1 cell 1 holds the possibly long name list, so it is also set as the tooltip.
        frm_main.grd_akk_anzeige.Rows.Item(1).Cells(1).ToolTipText = CType(frm_main.grd_akk_anzeige.Rows.Item(1).Cells(1).Value, String)
    End Sub

    Sub Akk_Überprüfen()
        Dim i As Integer
        Dim s As Integer
        Dim Note As Integer
        Dim Fehler As Integer
        Dim Richtig As Integer
        Dim lbl_error() As Label
        Dim Text As String
        Dim Antwortmöglichkeiten As Integer

        ' While playback is still running the user must confirm. Answering No re-enables the check
        ' button and leaves playback going.
        If (Timer1.Enabled = True Or Timer2.Enabled = True) Then
            If MsgBox(Übersetzen(248), MsgBoxStyle.YesNo + MsgBoxStyle.Information, Übersetzen(219)) = MsgBoxResult.No Then
                frm_main.btn_überprüfen.Enabled = True
                Exit Sub
            End If
        End If

        ' Re-enables the menu that Akk_Starten disabled.
        frm_main.mnu_main.Enabled = True
        ' Notes of a chord that is still being played are switched off.
        If Timer2.Enabled = True Then
            For i = 0 To Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length - 1
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(i), Lautstärke))
            Next
        End If
        ' Both timers stop so no further chord is played after grading.
        Timer1.Stop()
        Timer2.Stop()
        Timer1.Enabled = False
        Timer2.Enabled = False

        Richtig = 0
        Fehler = 0
        frm_main.btn_starten.Enabled = False
        frm_main.btn_überprüfen.Enabled = False
        ' Sized by the number of chords played, because chords after Aktuelles_Akkorde are not
        ' graded.
        ReDim lbl_error(Aktuelles_Akkorde)

        ' Each played chord gives one answer, or two when inversions are asked.
        For Note = 1 To Aktuelles_Akkorde
            Text = ""
            'Lösung überprüfen
            If (cbo_anzeige(Note).SelectedIndex + 1) = Akkorde(Note).Lösung Then
                Richtig = Richtig + 1
            Else
                Fehler = Fehler + 1
                ' The correct name is looked up in Auswahl by the 1-based Lösung.
                Text = "Akkord: " + frm_main.var_Akkorde.Auswahl(Akkorde(Note).Lösung)
            End If

            'Umkehrung überprüfen
            If Anordnung = 1 Then

                If cbo_umkehrung(Note).SelectedIndex = Akkorde(Note).Umkehrung Then
                    Richtig = Richtig + 1
                Else
                    Fehler = Fehler + 1

                    If Len(Text) > 0 Then
                        Text = Text & " / "
                    End If

                    ' Every inversion combo holds the same items, so the first one's list supplies
                    ' the text for the correct inversion.
                    Text = Text + Übersetzen(249) + cbo_umkehrung(1).Items(Akkorde(Note).Umkehrung)
                End If
            End If


            'Fehlermeldung
            If Len(Text) > 0 Then
                ' A wrong answer colours the chord box red and adds a small label under the combo
                ' with the correct values. In the first row, with a 21-pixel combo, the error
                ' label starts at y = 30 + 21 + 1 = 52 and its height is 58 + 10 - 52 - 2 = 14.
                lbl_anzeige(Note).BackColor = Color.OrangeRed

                lbl_error(Note) = New Label
                lbl_error(Note).AutoSize = False
                lbl_error(Note).TextAlign = ContentAlignment.MiddleCenter
                lbl_error(Note).Font = New Font("Microsoft Sans Serif", 8)

                lbl_error(Note).Width = lbl_anzeige(Note).Width - 2
                lbl_error(Note).BackColor = Color.OrangeRed
                lbl_error(Note).Location = New Point(lbl_anzeige(Note).Location.X + 1, cbo_anzeige(Note).Location.Y + cbo_anzeige(Note).Height + 1)
                lbl_error(Note).Height = lbl_anzeige(Note).Height + lbl_anzeige(Note).Location.Y - lbl_error(Note).Location.Y - 2
                lbl_error(Note).Text = Text
                lbl_error(Note).ForeColor = Color.Black
                frm_main.pnl_akk_eingabe.Controls.Add(lbl_error(Note))
                lbl_error(Note).BringToFront()
            Else
                lbl_anzeige(Note).BackColor = Color.LightGreen
            End If
        Next

        ' The full score is one point per chord, or two per chord with inversions.
        If Anordnung = 0 Then
            Antwortmöglichkeiten = Anzahl
        Else
            Antwortmöglichkeiten = Anzahl * 2
        End If

        ' The dialog appears only when every chord was graded, that is, when the round played to
        ' the end. An early check shows only the coloured marks.
        If Fehler + Richtig = Antwortmöglichkeiten Then
            frm_einzelstatistik.Aufgabentyp = 3
            frm_einzelstatistik.Gesamtpunkte = Antwortmöglichkeiten
            frm_einzelstatistik.Erreichte_Punkte = Richtig

            ' The percentage is rounded to Integer. With 8 possible points and 6 right, 100 / 8 *
            ' 6 = 75 selects the second rating. Two right out of 3 gives 66.67, which is stored as
            ' 67.
            s = 100 / Antwortmöglichkeiten * Richtig

            If s = 100 Then
                frm_einzelstatistik.lbl_1.Text = Übersetzen(250)
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-cool.png")
            ElseIf s >= 75 Then
                frm_einzelstatistik.lbl_1.Text = Übersetzen(251)
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley.png")
            ElseIf s >= 50 Then
                frm_einzelstatistik.lbl_1.Text = Übersetzen(252)
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-neutral.png")
            Else
                frm_einzelstatistik.lbl_1.Text = Übersetzen(253)
                frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-sad.png")
            End If
            frm_einzelstatistik.ShowDialog()
        End If
    End Sub

    Sub Akk_Starten()
        'Zeitscheiben für das Abspielen der Akkorde starten
        Timer2.Enabled = True
        ' Setting Enabled and then calling Stop leaves Timer2 off. It is first started by
        ' Timer1_Tick when the countdown ends.
        Timer2.Stop()
        Timer1.Enabled = True
        Timer1.Start()

        ' The menu stays disabled while the round plays, and Akk_Überprüfen enables it again.
        frm_main.mnu_main.Enabled = False
    End Sub

    Private Function Create_Akkord() As Akkord_Info
        Dim Grundton_neu As Integer
        Dim Akk_Temp As String
        Dim Neu As Akkord_Info
        Dim z As Integer
        Dim i As Integer
        Dim Transponieren As Integer
        Dim Hilfsvariable As String
        Neu = Nothing

        'Akkord bestimmen
        Grundton_neu = Zufall.Next(1, frm_main.var_Akkorde.Auswahl.Count + 1)
        ' Next(1, Count + 1) yields 1 to Count, matching the 1-based Auswahl and Lösung.
        Akk_Temp = frm_main.var_Akkorde.Auswahl.Item(Grundton_neu)
        Neu.Lösung = Grundton_neu

        'Akkorde übersetzen
        If Akk_Temp = Übersetzen(220) Then    'Dur
            ReDim Neu.MIDI_Noten(3)
            Neu.MIDI_Noten(0) = 0
            Neu.MIDI_Noten(1) = 4
            Neu.MIDI_Noten(2) = 7
            Neu.MIDI_Noten(3) = 12
        ElseIf Akk_Temp = Übersetzen(221) Then    'Moll
            ReDim Neu.MIDI_Noten(3)
            Neu.MIDI_Noten(0) = 0
            Neu.MIDI_Noten(1) = 3
            Neu.MIDI_Noten(2) = 7
            Neu.MIDI_Noten(3) = 12
        ElseIf Akk_Temp = Übersetzen(222) Then
            ReDim Neu.MIDI_Noten(3)
            Neu.MIDI_Noten(0) = 0
            Neu.MIDI_Noten(1) = 4
            Neu.MIDI_Noten(2) = 7
            Neu.MIDI_Noten(3) = 10
        ElseIf Akk_Temp = Übersetzen(223) Then    'Maj7
            ReDim Neu.MIDI_Noten(3)
            Neu.MIDI_Noten(0) = 0
            Neu.MIDI_Noten(1) = 4
            Neu.MIDI_Noten(2) = 7
            Neu.MIDI_Noten(3) = 11
        ElseIf Akk_Temp = Übersetzen(224) Then    'Mol7
            ReDim Neu.MIDI_Noten(3)
            Neu.MIDI_Noten(0) = 0
            Neu.MIDI_Noten(1) = 3
            Neu.MIDI_Noten(2) = 7
            Neu.MIDI_Noten(3) = 10
        ElseIf Akk_Temp = Übersetzen(225) Then
            ReDim Neu.MIDI_Noten(3)
            Neu.MIDI_Noten(0) = 0
            Neu.MIDI_Noten(1) = 4
            Neu.MIDI_Noten(2) = 7
            Neu.MIDI_Noten(3) = 9
        ElseIf Akk_Temp = Übersetzen(226) Then
            ReDim Neu.MIDI_Noten(3)
            Neu.MIDI_Noten(0) = 0
            Neu.MIDI_Noten(1) = 3
            Neu.MIDI_Noten(2) = 7
            Neu.MIDI_Noten(3) = 9
        ElseIf Akk_Temp = Übersetzen(227) Then
            ReDim Neu.MIDI_Noten(3)
            Neu.MIDI_Noten(0) = 0
            Neu.MIDI_Noten(1) = 3
            Neu.MIDI_Noten(2) = 6
            Neu.MIDI_Noten(3) = 9
        ElseIf Akk_Temp = Übersetzen(228) Then
            ReDim Neu.MIDI_Noten(3)
            Neu.MIDI_Noten(0) = 0
            Neu.MIDI_Noten(1) = 4
            Neu.MIDI_Noten(2) = 8
            Neu.MIDI_Noten(3) = 12
        End If

        'Akkord umkehren
        If Anordnung = 1 Then
            ' Only for the major and minor names (texts 220, 221) is the octave dropped, leaving a triad.
            If Akk_Temp = Übersetzen(220) Or Akk_Temp = Übersetzen(221) Then ' Weniger Noten, daher anpassen
                ' The major and minor chords shrink from four notes to three here, while every
                ' other chord keeps four notes.
                ReDim Preserve Neu.MIDI_Noten(2)
            End If

            ' Next(Length) gives 0 to Length - 1. A triad therefore gets 0 to 2 inversions and a
            ' four-note chord 0 to 3, matching the inversion combo items.
            Neu.Umkehrung = Zufall.Next(Neu.MIDI_Noten.Length)

            'Akkorde in die Umkehr-Reihenfolge bringen
            If Neu.MIDI_Noten.Length = 4 And Neu.Umkehrung > 0 Then
                ' Each pass moves the lowest note to the top, raised by an octave (12 semitones).
                For z = 1 To Neu.Umkehrung
                    Hilfsvariable = CType(Neu.MIDI_Noten(0), String)
                    Neu.MIDI_Noten(0) = Neu.MIDI_Noten(1)
                    Neu.MIDI_Noten(1) = Neu.MIDI_Noten(2)
                    Neu.MIDI_Noten(2) = Neu.MIDI_Noten(3)
                    Neu.MIDI_Noten(3) = CType(Hilfsvariable, Double) + 12
                Next
            ElseIf Neu.MIDI_Noten.Length = 3 And Neu.Umkehrung > 0 Then
                ' Triad example: [0,3,7] with Umkehrung 2 becomes [3,7,12] after the first pass
                ' and [7,12,15] after the second.
                For z = 1 To Neu.Umkehrung
                    Hilfsvariable = CType(Neu.MIDI_Noten(0), String)
                    Neu.MIDI_Noten(0) = Neu.MIDI_Noten(1)
                    Neu.MIDI_Noten(1) = Neu.MIDI_Noten(2)
                    Neu.MIDI_Noten(2) = CType(Hilfsvariable, Double) + 12
                Next
            End If

        Else
            ' Root position is used whenever inversions are not asked.
            Neu.Umkehrung = 0
        End If

        ' Next's upper bound is exclusive, so the root lies from midi_tiefster_ton to
        ' midi_höchster_ton - 13. This needs midi_höchster_ton - 12 to be at least
        ' midi_tiefster_ton.
        Transponieren = Zufall.Next(frm_main.var_Akkorde.midi_tiefster_ton, frm_main.var_Akkorde.midi_höchster_ton - 12)

        For i = 0 To Neu.MIDI_Noten.Length - 1
            ' Adds the same root to every offset, turning the relative intervals into absolute
            ' MIDI note numbers stored as Byte.
            Neu.MIDI_Noten(i) = Neu.MIDI_Noten(i) + Transponieren
        Next

        Return Neu
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Once the last chord has been played, the next tick stops both timers and the round waits
        ' for the check.
        If Aktuelles_Akkorde = Anzahl Then
            'Alle Akkorde sind bereits abgespielt worden -> Timer zerstören
            Timer1.Enabled = False
            Timer1.Stop()
            Timer2.Enabled = False
            Timer2.Stop()
            Exit Sub
        End If

        ' Runs once per second, and grid row 3 and the progress bar show the new value.
        Verbleibende_Zeit = Verbleibende_Zeit - 1
        frm_main.grd_akk_anzeige.Rows.Item(3).Cells(3).Value = Verbleibende_Zeit.ToString & " " & Übersetzen(43)
        frm_main.bar_akk_zeit.Value = Verbleibende_Zeit

        ' At zero the next chord becomes current and its box is highlighted light blue. Timer2
        ' then takes over while Timer1 pauses.
        If Verbleibende_Zeit = 0 Then
            Akt_Modus = 0
            Verbleibende_Zeit = frm_main.var_Akkorde.Pause
            Aktuelles_Akkorde = Aktuelles_Akkorde + 1

            frm_main.grd_akk_anzeige.Rows.Item(3).Cells(1).Value = Übersetzen(242) & " " & Aktuelles_Akkorde.ToString

            For t = 1 To Anzahl
                lbl_anzeige(t).BackColor = Color.WhiteSmoke
            Next
            lbl_anzeige(Aktuelles_Akkorde).BackColor = Color.LightBlue

            ' The previous chord left Timer2 at Abstand2, so the short spacing is restored before
            ' the first note.
            Timer2.Interval = Abstand1
            Timer2.Start()
            Timer1.Stop()
        End If

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim i As Integer

        ' Mode 0 plays the notes one after another, Abstand1 apart, and holds the last one for
        ' Abstand2. It then sounds the whole chord for Abstand2 before switching all notes off.
        If Spielmodus = 0 Then
            If Akt_Modus = 0 Then 'Grundton 
                Akt_Modus = 1
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(0), Lautstärke))
            ElseIf Akt_Modus = 1 Then   '3 Ton
                Akt_Modus = 2
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(0), Lautstärke))
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(1), Lautstärke))
            ElseIf Akt_Modus = 2 Then   '5 Ton
                Akt_Modus = 3
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(1), Lautstärke))
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(2), Lautstärke))

                'Bei einem Dreiklang auf das nächste Intervall springen
                If Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length = 3 Then
                    ' A triad has no fourth note, so it skips step 3 and goes straight to the
                    ' chord step with the long hold.
                    Akt_Modus = 4
                    Timer2.Interval = Abstand2
                End If
            ElseIf Akt_Modus = 3 Then   'Oktave
                Akt_Modus = 4
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(2), Lautstärke))
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(3), Lautstärke))

                Timer2.Interval = Abstand2
            ElseIf Akt_Modus = 4 Then
                Akt_Modus = 5
                ' Only the last single note is still sounding, so it alone is switched off before
                ' the full chord starts.
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length - 1), Lautstärke))
                'Alles an
                For i = 0 To Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length - 1
                    Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(i), Lautstärke))
                Next
            ElseIf Akt_Modus = 5 Then
                'Alles aus
                For i = 0 To Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length - 1
                    Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(i), Lautstärke))
                Next
                Timer2.Stop()
                Timer1.Start()
                frm_main.bar_akk_zeit.Value = frm_main.var_Akkorde.Pause
                ' Set to Pause + 1 because Timer1's next tick decrements first, so the display
                ' restarts at the full pause.
                Verbleibende_Zeit = frm_main.var_Akkorde.Pause + 1
            End If

        ElseIf Spielmodus = 1 Then
            ' Mode 1 plays the whole chord first and holds it for Abstand2. It then plays the
            ' notes one by one at Abstand1 spacing and holds the last one for Abstand2.
            If Akt_Modus = 0 Then
                Timer2.Interval = Abstand2
                For i = 0 To Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length - 1
                    Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(i), Lautstärke))
                Next
                Akt_Modus = 1
            ElseIf Akt_Modus = 1 Then
                For i = 0 To Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length - 1
                    Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(i), Lautstärke))
                Next
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(0), Lautstärke))
                Akt_Modus = 2

                ' After the long chord hold, the spacing drops back to Abstand1 for the single
                ' notes.
                Timer2.Interval = Abstand1
            ElseIf Akt_Modus = 2 Then
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(0), Lautstärke))
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(1), Lautstärke))
                Akt_Modus = 3
            ElseIf Akt_Modus = 3 Then
                Akt_Modus = 4

                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(1), Lautstärke))
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(2), Lautstärke))

                'Bei einem Dreiklang auf das nächste Intervall springen
                If Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length = 3 Then
                    ' For a triad, step 4 (the fourth note) is skipped and the third note is held
                    ' for Abstand2.
                    Akt_Modus = 5
                    Timer2.Interval = Abstand2
                End If
            ElseIf Akt_Modus = 4 Then
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(2), Lautstärke))
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(3), Lautstärke))
                Akt_Modus = 5
                Timer2.Interval = Abstand2
            ElseIf Akt_Modus = 5 Then
                ' At this point only the last single note sounds, so only it is released.
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length - 1), Lautstärke))
                Timer2.Stop()
                Timer1.Start()
                frm_main.bar_akk_zeit.Value = frm_main.var_Akkorde.Pause
                Verbleibende_Zeit = frm_main.var_Akkorde.Pause + 1
            End If

        ElseIf Spielmodus = 2 Then
            ' Mode 2 works like mode 0 but without the closing full chord: the last note is
            ' released and playback ends at step 4.
            If Akt_Modus = 0 Then 'Grundton 
                Akt_Modus = 1
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(0), Lautstärke))
            ElseIf Akt_Modus = 1 Then   '3 Ton
                Akt_Modus = 2
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(0), Lautstärke))
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(1), Lautstärke))
            ElseIf Akt_Modus = 2 Then   '5 Ton
                Akt_Modus = 3
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(1), Lautstärke))
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(2), Lautstärke))

                'Bei einem Dreiklang auf das nächste Intervall springen
                If Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length = 3 Then
                    Akt_Modus = 4
                    Timer2.Interval = Abstand2
                End If
            ElseIf Akt_Modus = 3 Then   'Oktave
                Akt_Modus = 4
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(2), Lautstärke))
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(3), Lautstärke))

                Timer2.Interval = Abstand2
            ElseIf Akt_Modus = 4 Then
                ' Releases note 2 for a triad or note 3 for a four-note chord.
                Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length - 1), Lautstärke))
                Timer2.Stop()
                Timer1.Start()
                frm_main.bar_akk_zeit.Value = frm_main.var_Akkorde.Pause
                Verbleibende_Zeit = frm_main.var_Akkorde.Pause + 1
            End If

        ElseIf Spielmodus = 3 Then  'alle Noten gemeinsam
            ' The chord is held for Abstand2 and then released in one step.
            If Akt_Modus = 0 Then
                Timer2.Interval = Abstand2
                For i = 0 To Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length - 1
                    Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(i), Lautstärke))
                Next
                Akt_Modus = 1
            ElseIf Akt_Modus = 1 Then
                For i = 0 To Akkorde(Aktuelles_Akkorde).MIDI_Noten.Length - 1
                    Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, Akkorde(Aktuelles_Akkorde).MIDI_Noten(i), Lautstärke))
                Next
                ' Same handover as the other modes: Timer1 resumes and the countdown restarts from
                ' the full pause.
                Timer2.Stop()
                Timer1.Start()
                frm_main.bar_akk_zeit.Value = frm_main.var_Akkorde.Pause
                Verbleibende_Zeit = frm_main.var_Akkorde.Pause + 1
            End If

        End If
    End Sub
End Module
