''' <summary>
''' Runs a chord-reading exercise. Random chords are drawn from the chosen chord types and shown as
''' notes in a ctl_tonsatz on frm_main, and the user types a name for each chord into the text boxes
''' below. Akk_Ablesen_Vorbereiten must run first, because it fills the module fields that
''' Akk_Ablesen_Überprüfen grades and Akk_Ablesen_Deaktivieren tears down. An answer counts if it
''' matches the task name, ignoring case, or if md_harmonie.Akkord_Töne builds the same tones from
''' it. The result goes to frm_einzelstatistik as task type 9.
''' </summary>
Module md_akk_ablesen

    ''' <summary>
    ''' One drawn task: the tones of the chord and the name the user's answer is checked against.
    ''' </summary>
    Public Structure Aufgaben_Info
        Dim Akkord_Töne() As md_harmonie.Ton_Info
        ''' <summary>
        ''' Set in Akk_Ablesen_Vorbereiten to the root name plus the chord suffix, e.g. "Eb" + "m" =
        ''' "Ebm". A major chord has an empty suffix, so its name is just the root.
        ''' </summary>
        Dim Akkord_Bezeichnung As String
    End Structure


#Region " Vars "

    ''' <summary>
    ''' Number of tasks. Aufgaben, txt_akkorde and the label array use indices 1 to Anzahl and leave
    ''' index 0 empty.
    ''' </summary>
    Private Anzahl As Integer
    ''' <summary>
    ''' Only 0 is tested. It stacks each chord upward in octaves, and any other value gives every
    ''' note a random octave of 0 or 1.
    ''' </summary>
    Private Anordnung As Integer ' 0 = Location, 1 = Random
    ''' <summary>
    ''' Chord type names read through Collection's 1-based index, so the random pick uses 1 to
    ''' Count.
    ''' </summary>
    Private Auswahl As Collection

    Private TonsatzControl As ctl_tonsatz
    Private txt_akkorde() As TextBox

    Private Aufgaben() As Aufgaben_Info
    ''' <summary>
    ''' One autocomplete list shared by all answer text boxes.
    ''' </summary>
    Private Akk_Complete As AutoCompleteStringCollection
#End Region

    ''' <summary>
    ''' Removes the notation control from the form before disposing it and empties the answer panel,
    ''' so Akk_Ablesen_Vorbereiten can build a fresh set next time.
    ''' </summary>
    Public Sub Akk_Ablesen_Deaktivieren()
        frm_main.Controls.Remove(TonsatzControl)
        If TonsatzControl IsNot Nothing Then TonsatzControl.Dispose()
        TonsatzControl = Nothing

        Controls_Freigeben(frm_main.pnl_akk_ablesen_eingabe)
        frm_main.pnl_akk_ablesen_eingabe.Controls.Clear()
        txt_akkorde = Nothing
    End Sub

    ''' <summary>
    ''' Linear search that must match both TonNr and Vorzeichen. An empty array gives False.
    ''' </summary>
    Private Function Ist_Ton_Enthalten(ByVal Ton_Möglichkeiten() As md_harmonie.Ton_Info, ByVal Ton As md_harmonie.Ton_Info) As Boolean
        Ist_Ton_Enthalten = False
        For i As Integer = 0 To Ton_Möglichkeiten.Length - 1
            If Ton.Vorzeichen = Ton_Möglichkeiten(i).Vorzeichen And Ton.TonNr = Ton_Möglichkeiten(i).TonNr Then

                Return True

            End If
        Next i
    End Function

    ''' <summary>
    ''' Compares chords regardless of order: the lengths must match and each tone of Akkord2 must
    ''' occur in Akkord1, so C-E-G equals G-C-E. Duplicates are not counted, so equal-length chords
    ''' with the same distinct tones also compare equal.
    ''' </summary>
    Public Function Akkord_Gleichheit(ByVal Akkord1() As md_harmonie.Ton_Info, ByVal Akkord2() As md_harmonie.Ton_Info) As Boolean
        Akkord_Gleichheit = False

        If Akkord1.Length <> Akkord2.Length Then

            Return False

        End If

        For i As Integer = 0 To Akkord1.Length - 1
            If Not Ist_Ton_Enthalten(Akkord1, Akkord2(i)) Then

                Return False

            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' The result is the major key's accidental count, with sharps positive and flats negative. For
    ''' example, "bb" gives -2 and "b" (B natural) gives 5. Matching ignores case, and any name not
    ''' listed, such as "d#", keeps -10.
    ''' </summary>
    Public Function Get_Tonart_Of_Ton(ByVal Ton As String) As Integer
        'This returns the Tonart-value of a ton, so f is -1 and Gb is -6...

        Get_Tonart_Of_Ton = -10 '-10 is used as null-value here

        Ton = LCase(Ton)

        If Ton = "cb" Then Get_Tonart_Of_Ton = -7

        If Ton = "db" Then Get_Tonart_Of_Ton = -5

        If Ton = "eb" Then Get_Tonart_Of_Ton = -3

        If Ton = "gb" Then Get_Tonart_Of_Ton = -6

        If Ton = "ab" Then Get_Tonart_Of_Ton = -4

        If Ton = "bb" Then Get_Tonart_Of_Ton = -2

        If Ton = "c" Then Get_Tonart_Of_Ton = 0

        If Ton = "d" Then Get_Tonart_Of_Ton = 2

        If Ton = "e" Then Get_Tonart_Of_Ton = 4

        If Ton = "f" Then Get_Tonart_Of_Ton = -1

        If Ton = "g" Then Get_Tonart_Of_Ton = 1

        If Ton = "a" Then Get_Tonart_Of_Ton = 3

        If Ton = "b" Then Get_Tonart_Of_Ton = 5

        If Ton = "c#" Then Get_Tonart_Of_Ton = 7

        If Ton = "f#" Then Get_Tonart_Of_Ton = 6

    End Function

    ''' <summary>
    ''' Grades every answer box against its task and colours it green or orange-red. A label with
    ''' the correct name goes under each wrong or empty box, and the score then goes to
    ''' frm_einzelstatistik. Needs Akk_Ablesen_Vorbereiten to have run, and an Anzahl of at least
    ''' one for the percentage.
    ''' </summary>
    Public Sub Akk_Ablesen_Überprüfen()
        Dim tmp_Punkte As Integer = 0
        ' Sized Anzahl+1 so the labels can use the same 1-based index as the tasks.
        Dim Fehler_Lbls(Anzahl) As Label

        For x As Integer = 1 To Anzahl
            Fehler_Lbls(x) = New Label

            Fehler_Lbls(x).TextAlign = ContentAlignment.TopCenter
            Fehler_Lbls(x).Width = txt_akkorde(x).Width
            Fehler_Lbls(x).Location = New Point(txt_akkorde(x).Location.X, txt_akkorde(x).Location.Y + txt_akkorde(x).Height + 10)
            Fehler_Lbls(x).BackColor = Color.Transparent

            Fehler_Lbls(x).Text = ""

            ' The trimmed text is written back, so the box shows exactly what was graded.
            txt_akkorde(x).Text = Trim(txt_akkorde(x).Text)

            If Len(txt_akkorde(x).Text) = 0 Then

                txt_akkorde(x).BackColor = Color.OrangeRed
                Fehler_Lbls(x).Text = Aufgaben(x).Akkord_Bezeichnung

            ElseIf LCase(txt_akkorde(x).Text) = LCase(Aufgaben(x).Akkord_Bezeichnung) Then

                tmp_Punkte += 1
                txt_akkorde(x).BackColor = Color.LightGreen


            Else
                'Könnte eine andere Notation haben und daher auch richtig sein

                Dim sAkkord_Bezeichnung As String 'root note of the entered chord, in small letters
                Dim Tonart As String    'chord part of the entered text, in small letters

                Dim Toniko As Integer
                Dim c() As md_harmonie.Ton_Info

                ' Splits the answer into root and suffix. If the second character is "b" or "#",
                ' the first two characters are the root; otherwise only the first is. So "Bbm"
                ' gives root "bb" and suffix "m", "Gm" gives "g" and "m", and "C" gives "c" with
                ' an empty suffix.
                sAkkord_Bezeichnung = LCase(Mid(txt_akkorde(x).Text, 1, 2))


                If Mid(sAkkord_Bezeichnung, 2, 1) = "b" Or Mid(sAkkord_Bezeichnung, 2, 1) = "#" Then

                    Tonart = LCase(Mid(txt_akkorde(x).Text, 3, Len(txt_akkorde(x).Text) - 2))

                Else

                    sAkkord_Bezeichnung = Mid(sAkkord_Bezeichnung, 1, 1)
                    Tonart = LCase(Mid(txt_akkorde(x).Text, 2, Len(txt_akkorde(x).Text) - 1))
                End If


                ' The root becomes a key number so that md_harmonie.Akkord_Töne can spell the
                ' chord. An unknown root passes -10 on.
                Toniko = Get_Tonart_Of_Ton(sAkkord_Bezeichnung)

                c = md_harmonie.Akkord_Töne(Tonart, Toniko)

                ' A name spelled differently from the task, but with the same tones, still scores
                ' here.
                If Akkord_Gleichheit(Aufgaben(x).Akkord_Töne, c) Then


                    tmp_Punkte += 1
                    txt_akkorde(x).BackColor = Color.LightGreen

                Else

                    txt_akkorde(x).BackColor = Color.OrangeRed
                    Fehler_Lbls(x).Text = Aufgaben(x).Akkord_Bezeichnung
                End If

            End If

            ' A label is added for every task; correct answers keep an empty label.
            frm_main.pnl_akk_ablesen_eingabe.Controls.Add(Fehler_Lbls(x))

        Next

        'lösungen anzeigen + abspeichern:
        TonsatzControl.btn_hand.Checked = True
        TonsatzControl.ToolStrip1.Enabled = False

        frm_einzelstatistik.Aufgabentyp = 9
        frm_einzelstatistik.Gesamtpunkte = Anzahl
        frm_einzelstatistik.Erreichte_Punkte = tmp_Punkte

        ' E.g. 2 of 3 correct: 100/3*2 = 66.67, and CInt gives 67, which falls in the band of at
        ' least 50. The bands are 100, at least 75, at least 50, and below 50.
        Dim Temp_Prozente As Integer = CInt((100 / Anzahl) * tmp_Punkte)


        If Temp_Prozente = 100 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(232)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")

        ElseIf Temp_Prozente >= 75 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(233)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")

        ElseIf Temp_Prozente >= 50 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(234)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")

        Else
            frm_einzelstatistik.lbl_1.Text = Übersetzen(235)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")

        End If


        frm_einzelstatistik.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds a new exercise. It reads the settings, draws the chords, writes their notes and names
    ''' into a ctl_tonsatz, and adds one answer box per chord to pnl_akk_ablesen_eingabe.
    ''' </summary>
    Public Sub Akk_Ablesen_Vorbereiten()
        TonsatzControl = New ctl_tonsatz
        TonsatzControl.Location = New Point(0, 38 + frm_main.pnl_ts_header.Height - 1)
        TonsatzControl.Height = 170

        Dim i As Integer

        Anzahl = frm_main.var_Akk_Ablesen.Anzahl
        Anordnung = frm_main.var_Akk_Ablesen.Anordnung
        Auswahl = frm_main.var_Akk_Ablesen.Auswahl


        Dim x As Integer
        Dim y As Integer

        ReDim Aufgaben(Anzahl)
        ReDim txt_akkorde(Anzahl)


        Randomize()
        Dim rnd As New Random

        For x = 1 To Anzahl


            Aufgaben(x).Akkord_Bezeichnung = Auswahl(rnd.Next(1, Auswahl.Count + 1))

            ' "moll" becomes "m" and "dur" becomes empty. This rewritten suffix is what
            ' md_harmonie.Akkord_Töne receives.
            If Aufgaben(x).Akkord_Bezeichnung = "moll" Then Aufgaben(x).Akkord_Bezeichnung = "m"
            If Aufgaben(x).Akkord_Bezeichnung = "dur" Then Aufgaben(x).Akkord_Bezeichnung = ""

            Dim i_y As Integer = 0

            Dim sAkk As String
            Dim iT As Integer

            sAkk = Aufgaben(x).Akkord_Bezeichnung

            ' Draws a key from -7 to 7 until the chord has more than one tone, so any key and
            ' suffix pair that yields zero or one tone is redrawn.
            Do

                iT = rnd.Next(-7, 8)

                Aufgaben(x).Akkord_Töne = md_harmonie.Akkord_Töne(sAkk, iT)

            Loop While Aufgaben(x).Akkord_Töne.Length <= 1

            ' The root name comes from the first returned tone, which is treated as the root.
            Aufgaben(x).Akkord_Bezeichnung = Get_Ton_Bezeichnung(Aufgaben(x).Akkord_Töne(0).TonNr, Aufgaben(x).Akkord_Töne(0).Vorzeichen) & Aufgaben(x).Akkord_Bezeichnung


        Next x

        ' The dimensions are voice, chord and note. Only voice 1 is used, chords sit at 1 to
        ' Anzahl and notes at 1 to the tone count, so at most 100 chords of 5 tones fit.
        Dim Noten(4, 100, 5) As ctl_tonsatz.Noten_Info

        x = 0

        For x = 1 To Anzahl
            Dim n_okt As Integer = -1
            Dim ni_min As Integer = 4
            y = 0

            For y = 1 To Aufgaben(x).Akkord_Töne.Count 'y als Note abgewandelt


                Noten(1, x, y).Belegt = True
                Noten(1, x, y).Dauer = 1
                Noten(1, x, y).Farbe = Brushes.Black
                Noten(1, x, y).Tonhöhe = Aufgaben(x).Akkord_Töne(y - 1).TonNr
                Noten(1, x, y).Vorzeichen = Aufgaben(x).Akkord_Töne(y - 1).Vorzeichen

                ' Location mode: the octave starts at -1 with a bound of 4, and it rises whenever
                ' a tone is at or below the bound, which then becomes that tone. For C(1), E(3),
                ' G(5), C gives octave 0 and bound 1, and E and G stay in 0. For G(5), B(7), D(2),
                ' F(4), G and B stay at -1, D raises the octave to 0, and F stays there.
                If Anordnung = 0 Then
                    If Noten(1, x, y).Tonhöhe <= ni_min Then
                        n_okt += 1
                        ni_min = Noten(1, x, y).Tonhöhe
                    End If

                    Noten(1, x, y).Oktave = n_okt
                Else
                    Noten(1, x, y).Oktave = rnd.Next(2)
                End If
            Next y


        Next x

        x = 0


        ' One function-label entry per chord, carrying its full name with a single empty addition.
        Dim Fkt_Infos(Anzahl) As ctl_tonsatz.Funktionseigenschaft

        For x = 1 To Anzahl
            Fkt_Infos(x).Funktion = Aufgaben(x).Akkord_Bezeichnung
            ReDim Fkt_Infos(x).Zusatz(0)
            Fkt_Infos(x).Zusatz(0) = ""

        Next x

        ' The trailing 9 is the same task type number given to frm_einzelstatistik when grading.
        TonsatzControl.Load_Tonsatz_Manuell(Anzahl, "", 0, 0, 1, Noten, Fkt_Infos, 9)

        frm_main.Controls.Add(TonsatzControl)

        frm_main.pnl_akk_ablesen_eingabe.Visible = True
        ' The panels are placed relative to the control so the answer boxes sit right under the
        ' notation.
        frm_main.pnl_akk_ablesen_eingabe.Location = New Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)

        frm_main.pnl_akk_ablesen_header.Visible = True
        frm_main.pnl_akk_ablesen_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)

        ReDim txt_akkorde(Anzahl)
        i = -1

        ' Holds every combination of the 21 root names from Get_Ton_Bezeichnung(Nummer) with each
        ' raw Auswahl entry. The index i runs from 0 up to 21*Count-1, so the array is filled
        ' exactly.
        Dim Akk_Bezeichnungen_Complete(21 * Auswahl.Count - 1) As String

        x = 0

        y = 0


        For y = 1 To 21
            x = 0
            For x = 1 To Auswahl.Count
                i = i + 1
                Akk_Bezeichnungen_Complete(i) = Get_Ton_Bezeichnung(y) + Auswahl(x)
            Next
        Next

        Akk_Complete = New AutoCompleteStringCollection
        Akk_Complete.AddRange(Akk_Bezeichnungen_Complete)

        x = 0

        For x = 1 To Anzahl
            txt_akkorde(x) = New TextBox
            ' Each box is as wide as the gap between the first two chord positions and sits at its
            ' own chord's x position, so the boxes line up under the chords.
            txt_akkorde(x).Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
            txt_akkorde(x).Location = New Point(TonsatzControl.ts_symbol_locations(x), 10)
            txt_akkorde(x).AutoCompleteCustomSource = Akk_Complete
            txt_akkorde(x).AutoCompleteMode = AutoCompleteMode.SuggestAppend
            txt_akkorde(x).AutoCompleteSource = AutoCompleteSource.CustomSource

            frm_main.pnl_akk_ablesen_eingabe.Controls.Add(txt_akkorde(x))
        Next

        Dim AnweisungsLabel As New Label

        AnweisungsLabel.AutoSize = True
        AnweisungsLabel.BackColor = Color.Transparent
        AnweisungsLabel.Text = Übersetzen(236)
        AnweisungsLabel.Font = New Font("Arial", 8, FontStyle.Bold)
        AnweisungsLabel.Location = New Point(10, 10)

        frm_main.pnl_akk_ablesen_eingabe.Controls.Add(AnweisungsLabel)

    End Sub

    ''' <summary>
    ''' TonNr 1 to 7 stand for C to B, and Vorzeichen 0 is natural, 1 sharp and 2 flat. Any other
    ''' pair returns an empty string.
    ''' </summary>
    Public Function Get_Ton_Bezeichnung(ByVal TonNr As Integer, ByVal Vorzeichen As Integer) As String
        Get_Ton_Bezeichnung = ""

        If TonNr = 1 And Vorzeichen = 2 Then Get_Ton_Bezeichnung = "Cb"
        If TonNr = 1 And Vorzeichen = 0 Then Get_Ton_Bezeichnung = "C"
        If TonNr = 1 And Vorzeichen = 1 Then Get_Ton_Bezeichnung = "C#"

        If TonNr = 2 And Vorzeichen = 2 Then Get_Ton_Bezeichnung = "Db"
        If TonNr = 2 And Vorzeichen = 0 Then Get_Ton_Bezeichnung = "D"
        If TonNr = 2 And Vorzeichen = 1 Then Get_Ton_Bezeichnung = "D#"

        If TonNr = 3 And Vorzeichen = 2 Then Get_Ton_Bezeichnung = "Eb"
        If TonNr = 3 And Vorzeichen = 0 Then Get_Ton_Bezeichnung = "E"
        If TonNr = 3 And Vorzeichen = 1 Then Get_Ton_Bezeichnung = "E#"

        If TonNr = 4 And Vorzeichen = 2 Then Get_Ton_Bezeichnung = "Fb"
        If TonNr = 4 And Vorzeichen = 0 Then Get_Ton_Bezeichnung = "F"
        If TonNr = 4 And Vorzeichen = 1 Then Get_Ton_Bezeichnung = "F#"

        If TonNr = 5 And Vorzeichen = 2 Then Get_Ton_Bezeichnung = "Gb"
        If TonNr = 5 And Vorzeichen = 0 Then Get_Ton_Bezeichnung = "G"
        If TonNr = 5 And Vorzeichen = 1 Then Get_Ton_Bezeichnung = "G#"

        If TonNr = 6 And Vorzeichen = 2 Then Get_Ton_Bezeichnung = "Ab"
        If TonNr = 6 And Vorzeichen = 0 Then Get_Ton_Bezeichnung = "A"
        If TonNr = 6 And Vorzeichen = 1 Then Get_Ton_Bezeichnung = "A#"

        If TonNr = 7 And Vorzeichen = 2 Then Get_Ton_Bezeichnung = "Bb"
        If TonNr = 7 And Vorzeichen = 0 Then Get_Ton_Bezeichnung = "B"
        If TonNr = 7 And Vorzeichen = 1 Then Get_Ton_Bezeichnung = "B#"

    End Function

    ''' <summary>
    ''' Each letter gets three numbers, in the order flat, natural, sharp, so Nummer =
    ''' 3*(letter-1)+1+offset. For example, 12 gives F#, and a value outside 1 to 21 gives an empty
    ''' string.
    ''' </summary>
    Public Function Get_Ton_Bezeichnung(ByVal Nummer As Integer) As String
        Get_Ton_Bezeichnung = ""

        If Nummer = 1 Then Get_Ton_Bezeichnung = "Cb"
        If Nummer = 2 Then Get_Ton_Bezeichnung = "C"
        If Nummer = 3 Then Get_Ton_Bezeichnung = "C#"

        If Nummer = 4 Then Get_Ton_Bezeichnung = "Db"
        If Nummer = 5 Then Get_Ton_Bezeichnung = "D"
        If Nummer = 6 Then Get_Ton_Bezeichnung = "D#"

        If Nummer = 7 Then Get_Ton_Bezeichnung = "Eb"
        If Nummer = 8 Then Get_Ton_Bezeichnung = "E"
        If Nummer = 9 Then Get_Ton_Bezeichnung = "E#"

        If Nummer = 10 Then Get_Ton_Bezeichnung = "Fb"
        If Nummer = 11 Then Get_Ton_Bezeichnung = "F"
        If Nummer = 12 Then Get_Ton_Bezeichnung = "F#"

        If Nummer = 13 Then Get_Ton_Bezeichnung = "Gb"
        If Nummer = 14 Then Get_Ton_Bezeichnung = "G"
        If Nummer = 15 Then Get_Ton_Bezeichnung = "G#"

        If Nummer = 16 Then Get_Ton_Bezeichnung = "Ab"
        If Nummer = 17 Then Get_Ton_Bezeichnung = "A"
        If Nummer = 18 Then Get_Ton_Bezeichnung = "A#"

        If Nummer = 19 Then Get_Ton_Bezeichnung = "Bb"
        If Nummer = 20 Then Get_Ton_Bezeichnung = "B"
        If Nummer = 21 Then Get_Ton_Bezeichnung = "B#"

    End Function

End Module
