''' <summary>
''' Builds, shows and grades an exercise: a melody read from an exercise file is shown for one
''' instrument, and the user writes it on the sheet for another.
''' Transponierende_Instrumente_Vorbereiten reads the file and shifts the notes by a random octave
''' amount and by per-instrument values from Get_Transponierung. It stores the expected notes in
''' Töne_Richtig and puts a new ctl_tonsatz, labels and an optional key combo box on the main form.
''' Transponierende_Instrumente_Überprüfen grades the entered notes against Töne_Richtig, so it must
''' follow a preparation. Transponierende_Instrumente_Zurücksetzen removes the sheet and clears the
''' shared input panel, and module fields carry the sheet, the expected notes and the source key
''' between these calls and the combo box handler.
''' </summary>
Module md_transponierende_instrumente
    ''' <summary>
    ''' Holds one exercise; both note arrays are filled from index 1 upward, and slot 0 is left at
    ''' its default.
    ''' </summary>
    Structure Aufgaben_Info
        Dim Ausgangsinstrument As String
        Dim Zielinstrument As String
        Dim Ausgangstöne() As Ton_Info
        Dim Zieltöne() As Ton_Info
        ''' <summary>
        ''' When True, the user picks the target key from cbo_vorzeichen instead of having it set
        ''' automatically.
        ''' </summary>
        Dim Vorzeichen_Manuell As Boolean
    End Structure
    Private Aufgabe As Aufgaben_Info
    ''' <summary>
    ''' Created anew in each preparation and disposed and set to Nothing on reset; the check and the
    ''' combo handler both work on it.
    ''' </summary>
    Private TonsatzControl As ctl_tonsatz
    ''' <summary>
    ''' Source key value passed to Set_Multiple_Tonart; it is stored here so the combo box handler
    ''' can pass it again with the user's chosen target key.
    ''' </summary>
    Private Quelltonart As Integer
    ''' <summary>
    ''' Expected notes for the check, taken from Zieltöne at the end of preparation; index 0 is
    ''' unused, so Length - 1 is the note count.
    ''' </summary>
    Private Töne_Richtig() As Ton_Info

    ''' <summary>
    ''' One combo box shared by every preparation; its items are rebuilt each time and it is only
    ''' put on the panel in manual key mode.
    ''' </summary>
    Private WithEvents cbo_vorzeichen As New ComboBox

    ''' <summary>
    ''' Grades each written note against Töne_Richtig, marks it on the sheet, adds a verdict label
    ''' above it and then shows the score dialog.
    ''' </summary>
    Public Sub Transponierende_Instrumente_Überprüfen()
        Dim richtig As Integer = 0
        ' Label slot 0 stays empty because notes are numbered from 1.
        Dim t(Töne_Richtig.Length - 1) As Label
        For i As Integer = 1 To Töne_Richtig.Length - 1
            t(i) = New Label
            t(i).AutoSize = False
            t(i).BackColor = Color.Transparent
            t(i).TextAlign = ContentAlignment.TopCenter
            ' Every label has the width of the gap between the first two symbol positions and is
            ' centred over its note's x position.
            t(i).Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
            t(i).Location = New Point(TonsatzControl.ts_symbol_locations(i), 10)
            With TonsatzControl.TaktNoten(3, i, 1)
                ' A note counts only if the slot holds a note and its pitch, octave and accidental
                ' all match; duration is not compared.
                If .Belegt = True And _
                   .Tonhöhe = Töne_Richtig(i).TonNr And .Oktave = Töne_Richtig(i).Oktave And _
                    .Vorzeichen = Töne_Richtig(i).Vorzeichen Then
                    richtig += 1
                    .Farbe = Brushes.Green
                    t(i).Text = "Richtig"
                    t(i).ForeColor = Color.Green
                Else
                    .Farbe = Brushes.Red
                    ' On a miss, the correct note is written into the second voice slot at the
                    ' same position in green, so it is drawn next to the red wrong one.
                    TonsatzControl.TaktNoten(3, i, 2).Belegt = True
                    TonsatzControl.TaktNoten(3, i, 2).Farbe = Brushes.Green
                    TonsatzControl.TaktNoten(3, i, 2).Oktave = Töne_Richtig(i).Oktave
                    TonsatzControl.TaktNoten(3, i, 2).Tonhöhe = Töne_Richtig(i).TonNr
                    TonsatzControl.TaktNoten(3, i, 2).Vorzeichen = Töne_Richtig(i).Vorzeichen
                    ' The shown correction takes its duration from the source line's note at the
                    ' same index.
                    TonsatzControl.TaktNoten(3, i, 2).Dauer = TonsatzControl.TaktNoten(1, i, 4).Dauer
                    t(i).Text = "Falsch"
                    t(i).ForeColor = Color.Red
                End If
                frm_main.pnl_noten_eingabe.Controls.Add(t(i))
            End With
        Next
        ' Disabling the toolbar and setting the edit voice to 0 keeps the graded sheet from being
        ' edited further.
        TonsatzControl.ToolStrip1.Enabled = False
        TonsatzControl.Edit_Stimme = 0
        TonsatzControl.Refresh()
        frm_einzelstatistik.Aufgabentyp = 15
        frm_einzelstatistik.Gesamtpunkte = Töne_Richtig.Length - 1
        frm_einzelstatistik.Erreichte_Punkte = richtig
        ' The / operator divides as Double and the result is rounded on assignment, e.g. 2 of 3
        ' correct gives 100 / 3 * 2 = 66.67, stored as 67, which falls in the 50 to 74 band.
        Dim erg As Integer = 100 / (Töne_Richtig.Length - 1) * richtig
        If erg = 100 Then
            frm_einzelstatistik.lbl_1.Text = "Es wurden alle Noten richtig aufgeschrieben."
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")
        ElseIf erg >= 75 Then
            frm_einzelstatistik.lbl_1.Text = "Die meisten Noten wurden korrekt aufgeschrieben. Eine Gute Leistung mit Verbesserungspotential."
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")
        ElseIf erg >= 50 Then
            frm_einzelstatistik.lbl_1.Text = "Eine mittelmäßige Leistung. Es wurde mehr als die Hälfte der Noten korrekt aufgeschrieben."
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = "Eine mangelhafte Leistung. Es wurde weniger als die Hälfte der Noten korrekt aufgeschrieben."
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")
        End If
        frm_einzelstatistik.ShowDialog()
    End Sub
    ''' <summary>
    ''' Undoes a preparation: takes the sheet off the form, disposes it and empties the input panel,
    ''' which also removes the verdict and info labels.
    ''' </summary>
    Public Sub Transponierende_Instrumente_Zurücksetzen()
        frm_main.Controls.Remove(TonsatzControl)
        ' The panel is shared by the note-sheet exercises and holds this one's controls only while
        ' its sheet exists.
        If TonsatzControl IsNot Nothing Then
            ' The combo box is released only when a sheet existed, because it was only added to
            ' the panel during a preparation.
            TonsatzControl.Dispose()
            Controls_Freigeben(frm_main.pnl_noten_eingabe, cbo_vorzeichen)
        End If
        TonsatzControl = Nothing
        ' Clearing afterwards also removes the verdict labels added by the check and the info
        ' labels added during preparation.
        frm_main.pnl_noten_eingabe.Controls.Clear()
    End Sub
    Public Sub Transponierende_Instrumente_Vorbereiten()
        ' Cleared first so repeated preparations do not stack duplicate entries; the 15 keys run
        ' from seven flats to seven sharps, so C-Dur sits at index 7.
        cbo_vorzeichen.Items.Clear()
        cbo_vorzeichen.Items.Add("Ces-Dur / as-Moll")
        cbo_vorzeichen.Items.Add("Ges-Dur / es-Moll")
        cbo_vorzeichen.Items.Add("Des-Dur / b-Moll")
        cbo_vorzeichen.Items.Add("As-Dur / f-Moll")
        cbo_vorzeichen.Items.Add("Es-Dur / c-Moll")
        cbo_vorzeichen.Items.Add("B-Dur / g-Moll")
        cbo_vorzeichen.Items.Add("F-Dur / d-Moll")
        cbo_vorzeichen.Items.Add("C-Dur / a-Moll")
        cbo_vorzeichen.Items.Add("G-Dur / e-Moll")
        cbo_vorzeichen.Items.Add("D-Dur / h-Moll")
        cbo_vorzeichen.Items.Add("A-Dur / fis-moll")
        cbo_vorzeichen.Items.Add("E-Dur / cis-moll")
        cbo_vorzeichen.Items.Add("H-Dur / gis-moll")
        cbo_vorzeichen.Items.Add("Fis-Dur / dis-moll")
        cbo_vorzeichen.Items.Add("Cis-Dur / ais-moll")
        frm_main.lbl_noten.Text = "Transponierende Instrumente"
        TonsatzControl = New ctl_tonsatz
        ' Places the sheet just below the header panel, overlapping it by one pixel.
        TonsatzControl.Location = New Point(0, 38 + frm_main.pnl_ts_header.Height - 1)
        TonsatzControl.Height = 317

        Dim neue_aufgabe As New Aufgaben_Info
        ReDim neue_aufgabe.Ausgangstöne(0)
        ReDim neue_aufgabe.Zieltöne(0)
        neue_aufgabe.Ausgangsinstrument = frm_main.var_Transponierende_Instrumente.Ausgangsinstrument
        neue_aufgabe.Zielinstrument = frm_main.var_Transponierende_Instrumente.Zielinstrument
        neue_aufgabe.Vorzeichen_Manuell = frm_main.var_Transponierende_Instrumente.Vorzeichen_Manuell
        ' The exercise file is chosen through md_xml under the program's data\xml folder using the
        ' 15_ prefix.
        Dim Aufgabe_Info As String = md_xml.Pfad_Programm & "data\xml\" & md_xml.Get_Aufgabe("15_")
        Dim Aufgaben_Name As String
        Dim Taktstriche_Info As String
        Dim Taktstriche() As String
        'Einlesen der Aufgabeninformationen und der Taktstriche aus einer XML Datei
        Dim s As IO.StreamReader = IO.File.OpenText(Aufgabe_Info)
        Aufgaben_Name = s.ReadLine() 'Der erste Text stellt den Namen der Aufgabe dar
        Taktstriche_Info = s.ReadLine()
        ' The second line holds comma-separated bar-line positions, which are handed to the sheet
        ' unchanged.
        Taktstriche = Taktstriche_Info.Split(",")
        Dim Ton_Zeile As String 'damit die Taktstriche aus diesem String ausgelesen/konvertiert werden
        Dim Ton() As String    'können, müssen die Beiden Infos zwischengespeichert werden
        ' Each remaining line is "TonNr,Vorzeichen,Oktave,Dauer"; the array grows by one per line,
        ' so the first note lands at index 1, and Val turns non-numeric fields into 0.
        Do
            Ton_Zeile = s.ReadLine()
            Ton = Ton_Zeile.Split(",")
            ReDim Preserve neue_aufgabe.Ausgangstöne(neue_aufgabe.Ausgangstöne.Length)
            With neue_aufgabe.Ausgangstöne(neue_aufgabe.Ausgangstöne.Length - 1)
                .Belegt = True
                .TonNr = Val(Ton(0))
                .Vorzeichen = Val(Ton(1))
                .Oktave = Val(Ton(2))
                .Dauer = Val(Ton(3))
            End With
        Loop Until s.EndOfStream = True
        s.Close()
        'Hilfsnotenarray vorbereiten
        Dim Hilfsnoten(neue_aufgabe.Ausgangstöne.Length - 1) As ctl_tonsatz.Funktionseigenschaft
        Dim Zwischenzähler As Integer = 0
        ' Every note gets an empty function label so the sheet shows no function symbols; slot 0
        ' keeps its default.
        For Zwischenzähler = 1 To neue_aufgabe.Ausgangstöne.Length - 1
            'Keine Funktionsbezeichnungen erwünscht
            Hilfsnoten(Zwischenzähler).Funktion = ""
            Hilfsnoten(Zwischenzähler).Basston = ""
            ReDim Hilfsnoten(Zwischenzähler).Zusatz(0)
            Hilfsnoten(Zwischenzähler).Zusatz(0) = ""
        Next
        'Die Vorbereitenden Werte/Variablen sind nun ausgefüllt 
        'jetzt die zufällige Transponierung der Noten vorbereiten.
        'Derart transponieren das maximal 1 Hilfslinie und maximal 4 Linien unter dem Notensystem erscheinen
        Dim r As New Random()
        ' Arrays are reference types, so tu and Ausgangstöne refer to the same array.
        Dim tu() As Ton_Info = neue_aufgabe.Ausgangstöne
        Dim Quelle(neue_aufgabe.Ausgangstöne.Length - 1) As ctl_tonsatz.Noten_Info

        'Versuch den Tonraum zu vergrößern um durch spätere Transponierungen einen unendlichen
        'Tonraum erzeugen zu können.
        'Symmertrischer Explodierender Tonraum versuchen:
        Dim oberste_ton As New Ton_Info
        Dim unterste_ton As New Ton_Info
        Dim oberste_position As New Ton_Info
        Dim unterste_position As New Ton_Info

        ' Sentinel starting values: lows start far above and highs far below any real note, so the
        ' first note compared always replaces them.
        unterste_ton.Oktave = 20
        unterste_ton.TonNr = 10
        unterste_position.Oktave = 20
        unterste_position.TonNr = 10
        oberste_ton.Oktave = -20
        oberste_ton.TonNr = -10
        oberste_position.Oktave = -20
        oberste_position.TonNr = -10
        neue_aufgabe.Ausgangstöne = tu

        'Das Transponieren muss stufenweise erfolgen.

        Dim grundtransp2 As Integer = r.Next(-4, 5) 'eine Erste Grundtransposition in der vorgetragen
        'transponiert wird. (Art : Ausgangsnote + (Transp. um X Oktaven))
        For Zwischenzähler = 1 To neue_aufgabe.Ausgangstöne.Length - 1
            neue_aufgabe.Ausgangstöne(Zwischenzähler) = Transponieren_Oktave _
                                            (neue_aufgabe.Ausgangstöne(Zwischenzähler), grundtransp2)
            ' One octave is added after the random shift for every note.
            neue_aufgabe.Ausgangstöne(Zwischenzähler).Oktave += 1
        Next
        'außerdem Auto-transposition vom Ausgangston in das originale Instrument
        'um den 'n-ten' Ton des originalen instruments zu erhalten
        Dim tparray1() As Integer = Get_Transponierung(neue_aufgabe.Ausgangsinstrument).Clone
        Dim tparray2() As Integer = Get_Transponierung(neue_aufgabe.Zielinstrument).Clone
        'Zieltöne = die Erwünschten Noten im Transponierten Instrument
        ReDim neue_aufgabe.Zieltöne(neue_aufgabe.Ausgangstöne.Length - 1)
        For etz As Integer = 1 To neue_aufgabe.Ausgangstöne.Length - 1
            Dim tparray3() As Integer = Get_Transponierung(neue_aufgabe.Zielinstrument).Clone
            'jetzt in das aktuelle Instrument Transponieren.
            '3 Werte 1.Oktave Korrektur, 2. einfache Transposition, 3. Oktave nach der Transposition
            neue_aufgabe.Zieltöne(etz) = Transponieren_Oktave _
                                        (neue_aufgabe.Ausgangstöne(etz), tparray3(0))
            neue_aufgabe.Zieltöne(etz).Oktave += tparray3(1)

            'Extrem-Töne-Berechnung
            If neue_aufgabe.Zieltöne(etz).Oktave < unterste_position.Oktave _
                Or neue_aufgabe.Zieltöne(etz).Oktave = unterste_position.Oktave _
                And neue_aufgabe.Zieltöne(etz).TonNr < unterste_position.TonNr Then
                unterste_position = neue_aufgabe.Zieltöne(etz)
            End If
            If neue_aufgabe.Zieltöne(etz).Oktave > oberste_position.Oktave _
                Or neue_aufgabe.Zieltöne(etz).Oktave = oberste_position.Oktave _
                And neue_aufgabe.Zieltöne(etz).TonNr > oberste_position.TonNr Then
                oberste_position = neue_aufgabe.Zieltöne(etz)
            End If
        Next
        For etz As Integer = 1 To neue_aufgabe.Ausgangstöne.Length - 1
            ' The source notes are then moved into the source instrument the same way, using the
            ' source instrument's pair.
            Dim tparray3() As Integer = Get_Transponierung(neue_aufgabe.Ausgangsinstrument).Clone
            'jetzt in das aktuelle Instrument Transponieren.
            neue_aufgabe.Ausgangstöne(etz) = Transponieren_Oktave _
                                        (neue_aufgabe.Ausgangstöne(etz), tparray3(0))
            ' The tparray2(1) terms cancel, so the net octave change is the source instrument's
            ' element 1.
            neue_aufgabe.Ausgangstöne(etz).Oktave += ((tparray2(1) + tparray1(1)) - tparray2(1))
            'Extrem-Töne-Berechnung
            If neue_aufgabe.Ausgangstöne(etz).Oktave < unterste_ton.Oktave _
            Or neue_aufgabe.Ausgangstöne(etz).Oktave = unterste_ton.Oktave _
                And neue_aufgabe.Ausgangstöne(etz).TonNr < unterste_ton.TonNr Then
                unterste_ton = neue_aufgabe.Ausgangstöne(etz)
            End If
            If neue_aufgabe.Ausgangstöne(etz).Oktave > oberste_ton.Oktave _
            Or neue_aufgabe.Ausgangstöne(etz).Oktave = oberste_ton.Oktave _
                And neue_aufgabe.Ausgangstöne(etz).TonNr > oberste_ton.TonNr Then
                oberste_ton = neue_aufgabe.Ausgangstöne(etz)
            End If
        Next
        ' The two reference notes rank pitches as Oktave * 7 + TonNr, so C1 has rank 17 and C2 has
        ' rank -2.
        Zwischenzähler = 0
        Dim Hilfsnote_C1 As New Ton_Info
        Hilfsnote_C1.TonNr = 3
        Hilfsnote_C1.Oktave = 2
        Dim Hilfsnote_C2 As New Ton_Info
        Hilfsnote_C2.TonNr = 5
        Hilfsnote_C2.Oktave = -1
        Dim transposition1 As Integer
        Dim transposition2 As Integer
        ' Shifting happens only when the lowest source or target note is at octave -1 with TonNr 4
        ' or below, or lower still; And binds tighter than Or here too.
        If unterste_ton.Oktave < -1 Or unterste_ton.Oktave = -1 And unterste_ton.TonNr <= 4 Or _
         unterste_position.Oktave < -1 Or unterste_position.Oktave = -1 And unterste_position.TonNr <= 4 Then

            If oberste_position.Oktave > oberste_ton.Oktave Or oberste_position.Oktave = oberste_ton.Oktave And oberste_position.TonNr > oberste_ton.TonNr Then
                ' The octave shift that brings the higher of the two top notes to Hilfsnote_C1,
                ' rounded on assignment; e.g. a top note at octave 0, TonNr 3 (rank 3) gives (17 -
                ' 3) / 7 = 2.
                transposition1 = ((Hilfsnote_C1.Oktave * 7 + Hilfsnote_C1.TonNr) - (oberste_position.Oktave * 7 + oberste_position.TonNr)) / 7
            Else
                transposition1 = ((Hilfsnote_C1.Oktave * 7 + Hilfsnote_C1.TonNr) - (oberste_ton.Oktave * 7 + oberste_ton.TonNr)) / 7
            End If
            If unterste_ton.Oktave < unterste_position.Oktave Or unterste_ton.Oktave = unterste_position.Oktave And unterste_ton.TonNr < unterste_position.TonNr Then
                transposition2 = ((Hilfsnote_C2.Oktave * 7 + Hilfsnote_C2.TonNr) - (unterste_ton.Oktave * 7 + unterste_ton.TonNr)) / 7
            Else
                transposition2 = ((Hilfsnote_C2.Oktave * 7 + Hilfsnote_C2.TonNr) - (unterste_position.Oktave * 7 + unterste_position.TonNr)) / 7
            End If
            ' The downward distance limits the upward shift: with transposition2 = 0 the shift is
            ' capped at 1, and with 1 a shift of 3 or more becomes 2.
            If transposition2 = 0 And transposition1 >= 1 Then
                transposition1 = 1
            ElseIf transposition2 = 0 And transposition1 >= 2 Then
                transposition1 = 1
            ElseIf transposition2 = 1 And transposition1 >= 3 Then
                transposition1 = 2
            End If
            ' Source and target notes move by the same number of octaves, so the interval between
            ' them is kept.
            For Zwischenzähler = 1 To (neue_aufgabe.Ausgangstöne.Length - 1)
                neue_aufgabe.Ausgangstöne(Zwischenzähler).Oktave += transposition1
                neue_aufgabe.Zieltöne(Zwischenzähler).Oktave += transposition1
            Next
        End If

        ' Source notes are drawn in black as the given line of the sheet.
        For Zwischenzähler = 1 To neue_aufgabe.Ausgangstöne.Length - 1
            Quelle(Zwischenzähler).Belegt = True
            Quelle(Zwischenzähler).Farbe = Brushes.Black
            Quelle(Zwischenzähler).Oktave = neue_aufgabe.Ausgangstöne(Zwischenzähler).Oktave
            Quelle(Zwischenzähler).Tonhöhe = neue_aufgabe.Ausgangstöne(Zwischenzähler).TonNr
            Quelle(Zwischenzähler).Vorzeichen = neue_aufgabe.Ausgangstöne(Zwischenzähler).Vorzeichen
            Quelle(Zwischenzähler).Dauer = neue_aufgabe.Ausgangstöne(Zwischenzähler).Dauer
        Next

        ' The note count excludes the unused slot 0.
        TonsatzControl.Load_Tonsatz_Manuell(neue_aufgabe.Ausgangstöne.Length - 1, Aufgaben_Name, 0, 0, 1, Quelle, Hilfsnoten, 15)
        TonsatzControl.Taktstriche_Zuweisen(Taktstriche)
        TonsatzControl.Notenschlüssel_Festlegen(0, 0)
        frm_main.Controls.Add(TonsatzControl)
        frm_main.pnl_noten_eingabe.Visible = True
        ' The input panel sits directly under the sheet, overlapping by one pixel, and the note
        ' header goes where the sheet header is.
        frm_main.pnl_noten_eingabe.Location = New Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)
        frm_main.pnl_noten_header.Visible = True
        frm_main.pnl_noten_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)
        'Die TONSATZ Variablen Anführen
        Dim AW_usw As Label = New Label
        AW_usw.AutoSize = True
        AW_usw.BackColor = Color.Transparent
        AW_usw.ForeColor = Color.Black
        AW_usw.Location = New Point(10, 30)
        AW_usw.Text = "Ausgangsinstrument: " & neue_aufgabe.Ausgangsinstrument & " / Zielinstrument: " & neue_aufgabe.Zielinstrument
        frm_main.pnl_noten_eingabe.Controls.Add(AW_usw)
        Dim tp_ziel() As Integer = Get_Transponierung(neue_aufgabe.Zielinstrument)
        Dim tp_ausgang() As Integer = Get_Transponierung(neue_aufgabe.Ausgangsinstrument)
        ' Source key is the random shift plus element 0 of the source instrument's pair; the
        ' automatic target key uses the target instrument's element 0 instead.
        Quelltonart = grundtransp2 + tp_ausgang(0)
        If neue_aufgabe.Vorzeichen_Manuell = True Then
            Dim Vorzeichen As New Label
            Vorzeichen.AutoSize = True
            Vorzeichen.BackColor = Color.Transparent
            Vorzeichen.ForeColor = Color.Black
            Vorzeichen.Location = New Point(10, 52)
            Vorzeichen.Text = "Vorzeichen festlegen: "
            frm_main.pnl_noten_eingabe.Controls.Add(Vorzeichen)
            cbo_vorzeichen.Width = 150
            cbo_vorzeichen.Location = New Point(Vorzeichen.Location.X + Vorzeichen.Width + 10, 50)
            cbo_vorzeichen.DropDownStyle = ComboBoxStyle.DropDownList

            frm_main.pnl_noten_eingabe.Controls.Add(cbo_vorzeichen)
            ' In manual mode the target key starts at 0 and is changed only by the combo box
            ' handler.
            TonsatzControl.Set_Multiple_Tonart(grundtransp2 + tp_ausgang(0), 0)
        Else
            TonsatzControl.Set_Multiple_Tonart(grundtransp2 + tp_ausgang(0), grundtransp2 + tp_ziel(0))
        End If
        ' Set last, so the check always grades against this preparation's target notes.
        Töne_Richtig = neue_aufgabe.Zieltöne
        TonsatzControl.Notenschlüssel_Festlegen(0, 0)
    End Sub
    ''' <summary>
    ''' Returns a two-element array: element 0 feeds Transponieren_Oktave and element 1 is added to
    ''' the octave. Any name not listed returns {0, 0}, the same as "Klingend in C".
    ''' </summary>
    Private Function Get_Transponierung(ByVal InstrumentName As String) As Integer()
        Dim result(1) As Integer
        If InstrumentName = "Klarinette in B" Then
            result(0) = 2
            result(1) = 1
        ElseIf InstrumentName = "Alt-Saxophon in Es" Then
            result(0) = 3
            result(1) = 1
        ElseIf InstrumentName = "Horn in F" Then
            result(0) = 1
            result(1) = 1
        ElseIf InstrumentName = "Trompete in B" Then
            result(0) = 2
            result(1) = 1
        ElseIf InstrumentName = "Tenorhorn in B" Then
            result(0) = 2
            result(1) = 2
        ElseIf InstrumentName = "Oboe d'amore in A" Then
            result(0) = -3
            result(1) = 1
        ElseIf InstrumentName = "Klarinette in A" Then
            result(0) = -3
            result(1) = 1
        ElseIf InstrumentName = "Englischhorn in F" Then
            result(0) = 1
            result(1) = 1
        ElseIf InstrumentName = "Sopran-Saxophon in B" Then
            result(0) = 2
            result(1) = 1
        ElseIf InstrumentName = "Tenor-Saxophon in B" Then
            result(0) = 2
            result(1) = 2
        ElseIf InstrumentName = "Bariton-Saxophon in Es" Then
            result(0) = 3
            result(1) = 2
        ElseIf InstrumentName = "Klingend in C" Then
            result(0) = 0
            result(1) = 0
        End If
        Return result
    End Function
    ''' <summary>
    ''' Maps the list position to a key offset of SelectedIndex - 7, e.g. "C-Dur" at index 7 passes
    ''' 0 and "D-Dur" at index 9 passes 2, while keeping the stored source key.
    ''' </summary>
    Private Sub cbo_vorzeichen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_vorzeichen.SelectedIndexChanged
        TonsatzControl.Set_Multiple_Tonart(Quelltonart, cbo_vorzeichen.SelectedIndex - 7)
        TonsatzControl.Refresh()
    End Sub
End Module
