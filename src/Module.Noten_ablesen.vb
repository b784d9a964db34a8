''' <summary>
''' Runs a note-reading exercise. Noten_Ablesen_Vorbereiten draws random notes for the chosen clef
''' onto a new ctl_tonsatz sheet and puts one text box under each note. Noten_Ablesen_Überprüfen
''' compares each typed name with the sheet's name for that note and opens the score dialog.
''' Noten_Ablesen_Zurücksetzen removes the sheet and empties the input panel. The three share the
''' module fields Aufgabe, TonsatzControl and txt_lösung, so checking needs a preparation with no
''' reset in between. Notes, boxes and result labels are indexed 1 to Anzahl, and slot 0 is unused.
''' </summary>
Module md_noten_ablesen
    'Dieses Modul dient zum Einlesen und Überprüfen von Noten

    'Arrays
    Structure Aufgaben_Info
        Dim Anzahl As Integer 'Anzahl der Noten
        Dim Schlüssel As Integer 'Notenschlüssel
        ''' <summary>
        ''' Holds the drawn notes at indices 1 to Anzahl; element 0 is allocated by ReDim but never
        ''' set.
        ''' </summary>
        Dim Noten() As ctl_tonsatz.Noten_Info
    End Structure
    Dim Aufgabe As Aufgaben_Info

    'Objekte
    Dim TonsatzControl As ctl_tonsatz
    Dim txt_lösung() As TextBox

    Sub Noten_Ablesen_Zurücksetzen()
        frm_main.Controls.Remove(TonsatzControl)
        ' The panel is shared by the note-sheet exercises and holds this one's controls only while
        ' its sheet exists.
        If TonsatzControl IsNot Nothing Then
            TonsatzControl.Dispose()
            Controls_Freigeben(frm_main.pnl_noten_eingabe)
        End If
        ' With the field cleared, a second reset skips the dispose step, and the next preparation
        ' builds a new sheet.
        TonsatzControl = Nothing
        ' This runs even when no sheet existed, so the panel is empty before the next exercise
        ' adds its controls.
        frm_main.pnl_noten_eingabe.Controls.Clear()
        txt_lösung = Nothing
    End Sub
    ''' <summary>
    ''' Gives one point per correct name and marks each column green, or shows the expected name in
    ''' red. It then fills frm_einzelstatistik with type 13 and the score.
    ''' </summary>
    Sub Noten_Ablesen_Überprüfen()

        Dim Eingabe As String
        Dim i As Integer
        Dim Erreichte_Punkte As Integer
        Dim lbl_notenergebnis() As Label
        Dim Lösung As String

        'Punkte setzen
        Erreichte_Punkte = 0

        'Label einrichten
        ReDim lbl_notenergebnis(Aufgabe.Anzahl)

        For i = 1 To Aufgabe.Anzahl
            lbl_notenergebnis(i) = New Label
            lbl_notenergebnis(i).AutoSize = False
            lbl_notenergebnis(i).BackColor = Color.Transparent
            lbl_notenergebnis(i).TextAlign = Drawing.ContentAlignment.TopCenter
            ' Every mark and box uses the gap between the first two note positions as its width,
            ' so each column is one note step wide.
            lbl_notenergebnis(i).Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
            lbl_notenergebnis(i).Location = New Point(TonsatzControl.ts_symbol_locations(i), 30)

            'Notennamen auf re Seite
            Eingabe = Trim(txt_lösung(i).Text)
            ' Arguments go pitch, octave, accidental here, while Get_MIDI_Tonhöhe takes the octave
            ' first.
            Lösung = TonsatzControl.Get_Ton_Name(Aufgabe.Noten(i).Tonhöhe, Aufgabe.Noten(i).Oktave, Aufgabe.Noten(i).Vorzeichen)
            'Überprüfen
            If Left(Eingabe, 1) = Left(Lösung, 1) And LCase(Eingabe) = LCase(Lösung) Then
                ' Spaces around the answer are trimmed. Under VB's default binary comparison the
                ' first character must match exactly and the rest only ignoring case, so for a
                ' solution "Ab" the input "AB" counts but "ab" does not.
                Erreichte_Punkte += 1
                lbl_notenergebnis(i).Text = Übersetzen(237)
                lbl_notenergebnis(i).ForeColor = Color.Green
                txt_lösung(i).BackColor = Color.LightGreen
            Else
                lbl_notenergebnis(i).Text = Lösung
                lbl_notenergebnis(i).ForeColor = Color.Red
                txt_lösung(i).BackColor = Color.OrangeRed
            End If

            'Eintragen
            frm_main.pnl_noten_eingabe.Controls.Add(lbl_notenergebnis(i))
        Next

        'Dinge abschalten
        TonsatzControl.ToolStrip1.Enabled = False

        'Punktzahl in Statistik übernehmen
        frm_einzelstatistik.Aufgabentyp = 13

        'Statistik
        frm_einzelstatistik.Gesamtpunkte = Aufgabe.Anzahl
        frm_einzelstatistik.Erreichte_Punkte = Erreichte_Punkte
        ' Berechnen
        Dim Prozent As Integer
        ' The / operator divides in Double and the result is rounded into Integer. For example, 3
        ' of 4 gives 75 (the second tier), and 2 of 3 gives 66.67, stored as 67 (the third tier).
        Prozent = 100 / Aufgabe.Anzahl * Erreichte_Punkte

        If Prozent = 100 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(451)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")
        ElseIf Prozent >= 75 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(452)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")
        ElseIf Prozent >= 50 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(453)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = Übersetzen(454)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")
        End If

        'Anzeigen
        frm_einzelstatistik.ShowDialog()

    End Sub
    ''' <summary>
    ''' Reads count and clef from frm_main.var_Noten_Ablesen and draws that many notes within the
    ''' clef's limits. It loads them into a new sheet of type 13, then lays out the panels and
    ''' answer boxes.
    ''' </summary>
    Sub Noten_Ablesen_Vorbereiten()
        Dim i As Integer

        frm_main.lbl_noten.Text = Übersetzen(77)
        'Tonsatz zeichnen
        TonsatzControl = New ctl_tonsatz
        With TonsatzControl
            .Location = New Point(0, frm_main.pnl_ts_header.Height + 38 - 1)
            .Height = 170
        End With

        'Daten holen
        Aufgabe = Nothing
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
            ' Schlüssel 0 takes the G limits (octaves -1 to 1), 1 the C limits (-2 to 1), 2 the F
            ' limits (-2 to 0) and any other value the V limits (-2 to 0).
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
        ' while Putter_min with accidental 1 forms the upper bound.
        midi_Tonhöhe_Bass = Get_MIDI_Tonhöhe(Putter_max, Tonhöhe_max, 2)
        midi_Tonhöhe_Alt = Get_MIDI_Tonhöhe(Putter_min, Tonhöhe_min, 1)

        'Noten zufällig einsetzen, aber innerhalb der Grenzen
        For i = 1 To Aufgabe.Anzahl
' Retry point: octave runs Putter_max to Putter_min inclusive, pitch 1 to 7, accidental 0 to 2. A
' note outside the two bounds jumps back here and is drawn again, so each slot ends in range.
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
            Funktion(i).Funktion = ""
            Funktion(i).Basston = ""
            ReDim Funktion(i).Zusatz(0)
            Funktion(i).Zusatz(0) = ""
        Next i
        'Funktion zeichnen
        TonsatzControl.Load_Tonsatz_Manuell(Aufgabe.Anzahl, "", 0, 0, 1, Aufgabe.Noten, Funktion, 13)
        'Eintragen
        frm_main.Controls.Add(TonsatzControl)
        frm_main.pnl_noten_eingabe.Visible = True
        ' The panel's top sits one pixel above the sheet's bottom edge, which places the answer
        ' boxes directly under the notes.
        frm_main.pnl_noten_eingabe.Location = New Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)
        frm_main.pnl_noten_header.Visible = True
        frm_main.pnl_noten_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)
        'Notenlinien zeichnen
        TonsatzControl.Notenschlüssel_Festlegen(Aufgabe.Schlüssel, 3)

        'Eingabefeld zeichnen
        i = 0
        ReDim txt_lösung(Aufgabe.Anzahl)
        For i = 1 To Aufgabe.Anzahl
            txt_lösung(i) = New System.Windows.Forms.TextBox
            txt_lösung(i).BackColor = Color.White
            ' Each box takes its note's x position at y 10, above the result mark that checking
            ' adds at y 30.
            txt_lösung(i).Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
            txt_lösung(i).Location = New Point(TonsatzControl.ts_symbol_locations(i), 10)
            frm_main.pnl_noten_eingabe.Controls.Add(txt_lösung(i))
        Next
    End Sub

End Module
