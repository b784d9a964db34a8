''' <summary>
''' Runs a note-writing exercise. The preparing routine draws random notes for the chosen clef,
''' loads them into a ctl_tonsatz sheet of type 14 and shows each note's name as a label under it.
''' The checking routine compares the notes entered in the caller's grid with the drawn ones,
''' colours them, adds the missed solutions and opens the score dialog. The reset routine removes
''' the sheet and empties the input panel. Aufgabe and TonsatzControl are module fields used by all
''' routines, so checking and Noten_aufschreiben_Get_TonName need a prior preparation with no reset
''' in between.
''' </summary>
Module md_noten_aufschreiben
    'Dieses Modul dient zum Einlesen und Überprüfen von Noten

    'Arrays
    Structure Aufgaben_Info
        Dim Anzahl As Integer 'Anzahl der Noten
        Dim Schlüssel As Integer 'Notenschlüssel
        ''' <summary>
        ''' Holds the drawn notes at indices 1 to Anzahl; checking compares the entered notes
        ''' against them.
        ''' </summary>
        Dim Noten() As ctl_tonsatz.Noten_Info
    End Structure
    Dim Aufgabe As Aufgaben_Info

    'Objekte
    Dim TonsatzControl As ctl_tonsatz

    Sub Noten_aufschreiben_zurücksetzen()
        frm_main.Controls.Remove(TonsatzControl)
        ' The panel is shared by the note-sheet exercises and holds this one's controls only while
        ' its sheet exists.
        If TonsatzControl IsNot Nothing Then
            TonsatzControl.Dispose()
            Controls_Freigeben(frm_main.pnl_noten_eingabe)
        End If
        ' Cleared so a second reset skips the dispose step and the next preparation starts with a
        ' new sheet.
        TonsatzControl = Nothing
        frm_main.pnl_noten_eingabe.Controls.Clear()
    End Sub
    ''' <summary>
    ''' Returns the sheet's name for drawn note Nr. This needs a prepared sheet and Nr within 1 to
    ''' Anzahl.
    ''' </summary>
    Public Function Noten_aufschreiben_Get_TonName(ByVal Nr As Integer) As String
        Return TonsatzControl.Get_Ton_Name(Aufgabe.Noten(Nr).Tonhöhe, Aufgabe.Noten(Nr).Oktave, Aufgabe.Noten(Nr).Vorzeichen)
    End Function
    ''' <summary>
    ''' For each column i, compares Noten(1, i, 4) with drawn note i and writes the colour marks
    ''' into that array. On a miss it also writes the solution into Noten(1, i, 5). It then fills
    ''' frm_einzelstatistik with type 14 and the score.
    ''' </summary>
    Sub Noten_aufschreiben_überprüfen(ByRef Noten(,,) As ctl_tonsatz.Noten_Info)
        Dim i As Integer
        Dim Erreichte_Punkte As Integer
        Dim lbl_notenergebnis() As Label
        Dim Prozent As Integer


        'Punkte setzen
        Erreichte_Punkte = 0

        'Label einrichten
        ReDim lbl_notenergebnis(Aufgabe.Anzahl)

        For i = 1 To Aufgabe.Anzahl
            lbl_notenergebnis(i) = New Label
            lbl_notenergebnis(i).AutoSize = False
            lbl_notenergebnis(i).BackColor = Color.Transparent
            lbl_notenergebnis(i).TextAlign = Drawing.ContentAlignment.TopCenter
            lbl_notenergebnis(i).Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
            ' y 35 places the mark below the note name label, which sits at y 10 in the same
            ' column.
            lbl_notenergebnis(i).Location = New Point(TonsatzControl.ts_symbol_locations(i), 35)

            'Überprüfen
            If Noten(1, i, 4).Belegt = True And Noten(1, i, 4).Tonhöhe = Aufgabe.Noten(i).Tonhöhe And Noten(1, i, 4).Oktave = Aufgabe.Noten(i).Oktave And Noten(1, i, 4).Vorzeichen = Aufgabe.Noten(i).Vorzeichen Then
                ' A point needs an occupied entry whose pitch, octave and accidental all equal the
                ' drawn note; its duration is not compared.
                Erreichte_Punkte += 1
                lbl_notenergebnis(i).Text = Übersetzen(237) 'Richtig
                lbl_notenergebnis(i).ForeColor = Color.Green
                Noten(1, i, 4).Farbe = Brushes.Green
            Else
                'Falsch
                lbl_notenergebnis(i).Text = Übersetzen(455)
                lbl_notenergebnis(i).ForeColor = Color.Red
                Noten(1, i, 4).Farbe = Brushes.Red
                'Lösung einzeichnen
                Noten(1, i, 5) = Aufgabe.Noten(i)
                Noten(1, i, 5).Belegt = True
                Noten(1, i, 5).Farbe = Brushes.Green
                Noten(1, i, 5).Dauer = 1
            End If

            'Eintragen
            frm_main.pnl_noten_eingabe.Controls.Add(lbl_notenergebnis(i))
        Next

        'Dinge abschalten
        TonsatzControl.ToolStrip1.Enabled = False
        ' The toolbar is switched off and Edit_Stimme set to 0 before Refresh, so the repaint
        ' comes only after every mark is set.
        TonsatzControl.Edit_Stimme = 0
        TonsatzControl.Refresh()

        'Punktzahl in Statistik übernehmen
        frm_einzelstatistik.Aufgabentyp = 14

        'Statistik
        frm_einzelstatistik.Gesamtpunkte = Aufgabe.Anzahl
        frm_einzelstatistik.Erreichte_Punkte = Erreichte_Punkte
        ' Berechnen
        Prozent = 100 / Aufgabe.Anzahl * Erreichte_Punkte

        ' Prozent is 100 divided by Anzahl in Double, times the points, rounded to Integer. For
        ' example, 4 of 5 gives 80 (the second tier), and 1 of 3 gives 33.33, stored as 33 (the
        ' lowest tier).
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

        'Anzeigen
        frm_einzelstatistik.ShowDialog()

    End Sub
    ''' <summary>
    ''' Draws Anzahl notes within the clef's limits, loads them into a new sheet of type 14, lays
    ''' out the panels and shows each note's name as the task.
    ''' </summary>
    Sub Noten_aufschreiben_vorbereiten()
        Dim i As Integer

        frm_main.lbl_noten.Text = Übersetzen(70)
        'Tonsatz zeichnen
        TonsatzControl = New ctl_tonsatz
        With TonsatzControl
            .Location = New Point(0, frm_main.pnl_ts_header.Height + 38 - 1)
            .Height = 170
        End With

        'Daten holen
        Aufgabe = Nothing
        ' Count and clef are read from var_Noten_Ablesen, the same settings object the reading
        ' exercise uses.
        Aufgabe.Anzahl = frm_main.var_Noten_Ablesen.Anzahl
        Aufgabe.Schlüssel = frm_main.var_Noten_Ablesen.Schlüssel

        ReDim Aufgabe.Noten(Aufgabe.Anzahl)

        Dim G_min, G_max, F_min, F_max, V_min, V_max, S_min, S_max As Integer
        Dim G_min_Ton, G_max_Ton, F_min_Ton, F_max_Ton, S_min_Ton, S_max_Ton As Integer
        Dim V_min_Ton As Integer
        Dim V_max_Ton As Integer
        Dim Putter_min, Putter_max, Tonhöhe_min, Tonhöhe_max As Integer

        'Noten holen
        'randomisieren
        Dim zufall As New Random
        'Stimmliche Grenzen
        'G-Schlüssel
        G_min = 1
        G_max = -1
        G_min_Ton = 7
        G_max_Ton = 6
        'V-Schlüssel
        V_min = 0
        V_max = -2
        V_min_Ton = 2
        V_max_Ton = 1
        'C-Schlüssel
        S_min = 1
        S_max = -2
        S_min_Ton = 1
        S_max_Ton = 7
        'F-Schlüssel
        F_min = 0
        F_max = -2
        F_min_Ton = 6
        F_max_Ton = 5
        'Grenzen der Noten
        If Aufgabe.Schlüssel = 0 Then
            ' Schlüssel 0 selects the G limits (octaves -1 to 1), 1 the C limits (-2 to 1), 2 the
            ' F limits (-2 to 0) and every other value the V limits (-2 to 0).
            Putter_min = G_min
            Putter_max = G_max
            Tonhöhe_min = G_min_Ton
            Tonhöhe_max = G_max_Ton
        ElseIf Aufgabe.Schlüssel = 1 Then
            Putter_min = S_min
            Putter_max = S_max
            Tonhöhe_min = S_min_Ton
            Tonhöhe_max = S_max_Ton
        ElseIf Aufgabe.Schlüssel = 2 Then
            Putter_min = F_min
            Putter_max = F_max
            Tonhöhe_min = F_min_Ton
            Tonhöhe_max = F_max_Ton
        Else
            Putter_min = V_min
            Putter_max = V_max
            Tonhöhe_min = V_min_Ton
            Tonhöhe_max = V_max_Ton
        End If
        'Grenzen bestimmen
        Dim midi_Tonhöhe_Bass As Integer
        Dim midi_Tonhöhe_Alt As Integer
        Randomize()
        ' Putter_max is the smaller octave number, so it forms the lower bound with accidental 2,
        ' and Putter_min with accidental 1 forms the upper bound.
        midi_Tonhöhe_Bass = Get_MIDI_Tonhöhe(Putter_max, Tonhöhe_max, 2)
        midi_Tonhöhe_Alt = Get_MIDI_Tonhöhe(Putter_min, Tonhöhe_min, 1)

        'Noten zufällig einsetzen, aber innerhalb der Grenzen
        For i = 1 To Aufgabe.Anzahl
' Retry point: octave runs Putter_max to Putter_min inclusive, pitch 1 to 7, accidental 0 to 2.
' Any note below the lower or above the upper bound is drawn again until it fits.
Zweiter_Versuch_Note_einlesen:
            'Oktave
            Aufgabe.Noten(i).Oktave = zufall.Next(Putter_max, Putter_min + 1)
            'Tonhöhe
            Aufgabe.Noten(i).Tonhöhe = zufall.Next(1, 8)
            'Vorzeichen
            Aufgabe.Noten(i).Vorzeichen = zufall.Next(0, 3)
            'Grenzen überprüfen
            If Get_MIDI_Tonhöhe(Aufgabe.Noten(i).Oktave, Aufgabe.Noten(i).Tonhöhe, Aufgabe.Noten(i).Vorzeichen) < midi_Tonhöhe_Bass Or Get_MIDI_Tonhöhe(Aufgabe.Noten(i).Oktave, Aufgabe.Noten(i).Tonhöhe, Aufgabe.Noten(i).Vorzeichen) > midi_Tonhöhe_Alt Then
                GoTo Zweiter_Versuch_Note_einlesen
            End If
        Next i

        'Funktionen einlesen
        Dim Funktion As ctl_tonsatz.Funktionseigenschaft()
        'benötigt Funktionsfeld, weil Funktionen von Tonsatz_laden gefragt werden
        'es müssen alle funktionen leer sein
        ReDim Funktion(Aufgabe.Anzahl)
        i = 0
        For i = 1 To Aufgabe.Anzahl
            ' The loader takes one function entry per note, so each gets empty texts and a Zusatz
            ' array with one empty element.
            Funktion(i).Funktion = ""
            Funktion(i).Basston = ""
            ReDim Funktion(i).Zusatz(0)
            Funktion(i).Zusatz(0) = ""
        Next i
        'Funktion zeichnen
        TonsatzControl.Load_Tonsatz_Manuell(Aufgabe.Anzahl, "", 0, 0, 1, Aufgabe.Noten, Funktion, 14)
        'Eintragen
        frm_main.Controls.Add(TonsatzControl)
        frm_main.pnl_noten_eingabe.Visible = True
        ' The panel starts one pixel above the sheet's bottom edge, so its labels line up directly
        ' under the notes.
        frm_main.pnl_noten_eingabe.Location = New Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)
        frm_main.pnl_noten_header.Visible = True
        frm_main.pnl_noten_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)
        'Notenlinien zeichnen
        TonsatzControl.Notenschlüssel_Festlegen(Aufgabe.Schlüssel, 3)

        'Lösungen vorgeben
        i = 0
        ' One label per note at its column's x and y 10 gives the name to write. These labels stay
        ' in the panel while checking adds its marks at y 35.
        Dim Lösung() As Label
        ReDim Lösung(Aufgabe.Anzahl)
        For i = 1 To Aufgabe.Anzahl
            Lösung(i) = New Label
            Lösung(i).AutoSize = False
            Lösung(i).BackColor = Color.Transparent
            Lösung(i).TextAlign = Drawing.ContentAlignment.TopCenter
            Lösung(i).Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
            Lösung(i).Location = New Point(TonsatzControl.ts_symbol_locations(i), 10)
            Lösung(i).Text = TonsatzControl.Get_Ton_Name(Aufgabe.Noten(i).Tonhöhe, Aufgabe.Noten(i).Oktave, Aufgabe.Noten(i).Vorzeichen)
            frm_main.pnl_noten_eingabe.Controls.Add(Lösung(i))
        Next
    End Sub

End Module
