''' <summary>
''' Builds and grades a chord-writing exercise. akk_aufschreiben_vorbereiten picks Anzahl random
''' chord types and scale degrees, stores the expected tones in Aufgaben, loads an empty staff
''' control and puts the chord names above its slots. Akk_Aufschreiben_Überprüfen compares the notes
''' entered in voice 1 with those tones, colours them, adds feedback labels and shows the score in
''' frm_einzelstatistik. akk_aufschreiben_deaktivieren removes what vorbereiten created. The shared
''' fields tie the three together, so vorbereiten must run before the other two, and the check must
''' run before teardown because it needs TonsatzControl.
''' </summary>
Module md_akk_aufschreiben
    ''' <summary>
    ''' Number of chords in the exercise; the per-chord arrays use indexes 1 to Anzahl, and index 0
    ''' stays unused.
    ''' </summary>
    Private Anzahl As Integer
    Private Anordnung As Integer
    ''' <summary>
    ''' Chord type names to pick from; as a Collection it is indexed from 1.
    ''' </summary>
    Private Auswahl As Collection

    ''' <summary>
    ''' Staff control that vorbereiten creates and adds to frm_main; set back to Nothing by
    ''' deaktivieren.
    ''' </summary>
    Private TonsatzControl As ctl_tonsatz

    Private lbl_akkorde() As Label


    ''' <summary>
    ''' One task: the expected tones, with the root at index 0 since the name is built from it, and
    ''' the displayed chord name.
    ''' </summary>
    Structure Aufgaben_Info
        Dim Akkord_Töne() As md_harmonie.Ton_Info
        Dim Akkord_Bezeichnung As String
    End Structure

    Private Aufgaben() As Aufgaben_Info

    ''' <summary>
    ''' Removes the staff control and every control in the input panel, together with the fonts
    ''' those labels were given.
    ''' </summary>
    Public Sub akk_aufschreiben_deaktivieren()
        'Controls entfernen
        frm_main.Controls.Remove(TonsatzControl)
        If TonsatzControl IsNot Nothing Then TonsatzControl.Dispose()
        TonsatzControl = Nothing

        ' Runs backwards because disposing a control takes it out of its parent's collection, so a
        ' forward loop would skip entries.
        For i = frm_main.pnl_akk_aufschreiben_eingabe.Controls.Count - 1 To 0 Step -1
            Dim ctl As Control = frm_main.pnl_akk_aufschreiben_eingabe.Controls(i)
            ' The font is read before Dispose; labels here get their own New Font, but one that
            ' only inherits the panel's font must not be disposed with the panel still in use.
            Dim schrift As Font = ctl.Font
            ctl.Dispose()
            If schrift IsNot frm_main.pnl_akk_aufschreiben_eingabe.Font Then schrift.Dispose()
        Next
        frm_main.pnl_akk_aufschreiben_eingabe.Controls.Clear()
        lbl_akkorde = Nothing
    End Sub

    ''' <summary>
    ''' Grades each chord in Noten(1, chord, slot 1..5), writes a Farbe back into Noten through
    ''' ByRef, and adds red labels listing the expected tones under wrong chords or a green
    ''' "Richtig" under correct ones.
    ''' </summary>
    Public Sub Akk_Aufschreiben_Überprüfen(ByRef Noten(,,) As ctl_tonsatz.Noten_Info)
        'Für jeden Akkord wird untersucht, ob das Kreuz richtig gesetzt wurde und die Tonhöhe stimmt
        'Um Buchstabensalat zu vermeiden, werden leere Kreise automatisch ausgefüllt
        Dim ausgabelabel(120) As Label
        Dim pos_X As Integer

        Dim y_pos As Integer
        Dim keine_weiteren_Töne_einzutragen As Boolean
        Dim Ton_is_wrong As Boolean

        ' Starts at -1 so that the first pre-increment uses slot 0 of ausgabelabel.
        Dim Label_Count As Integer = -1

        Dim Aktueller_Ton As Integer
        Dim Umgebung As Integer
        Dim Versetzungszeichen As Integer


        Dim Tonliste() As md_harmonie.Ton_Info
        Dim Soll_Tonliste() As md_harmonie.Ton_Info

        Dim Richtig As Integer

        For aktueller_akkord = 1 To Anzahl
            pos_X = TonsatzControl.ts_symbol_locations(aktueller_akkord)
            ' Feedback labels start 30 px down and stack in 15 px steps.
            y_pos = 30
            Ton_is_wrong = False
            keine_weiteren_Töne_einzutragen = False

            ReDim Tonliste(4)

            'Nur die Töne, die bei diesem Akkord eingegeben wurden, auslesen
            For buchstabe = 0 To 4
                ' Belegt is set for all five slots; empty slots are recognised later by TonNr > 0.
                Tonliste(buchstabe).Belegt = True
                Tonliste(buchstabe).Oktave = Noten(1, aktueller_akkord, buchstabe + 1).Oktave
                Tonliste(buchstabe).TonNr = Noten(1, aktueller_akkord, buchstabe + 1).Tonhöhe
                Tonliste(buchstabe).Vorzeichen = Noten(1, aktueller_akkord, buchstabe + 1).Vorzeichen
            Next

            'Prüfen, ob alle richtigen Töne dabei sind
            ReDim Soll_Tonliste(Aufgaben(aktueller_akkord).Akkord_Töne.Length - 1)

            'Die Soll-Tonliste wird initialisiert. der Akkord_Töne(aktueller_akkord)
            For buchstabe = 0 To Aufgaben(aktueller_akkord).Akkord_Töne.Length - 1
                Aktueller_Ton = Aufgaben(aktueller_akkord).Akkord_Töne(buchstabe).TonNr
                Versetzungszeichen = Aufgaben(aktueller_akkord).Akkord_Töne(buchstabe).Vorzeichen
                Umgebung = Aufgaben(aktueller_akkord).Akkord_Töne(buchstabe).Besonderheit

                Soll_Tonliste(buchstabe).TonNr = Aktueller_Ton
                Soll_Tonliste(buchstabe).Vorzeichen = Versetzungszeichen
                Soll_Tonliste(buchstabe).Besonderheit = Umgebung
            Next


            For Index = 0 To 4    'Index der eingegebenen Töne gehen
                If Tonliste(Index).TonNr > 0 Then  'prüfen, ob der Ton Belegt ist. Wenn nicht, dann kann die Schleife übersprungen werden
                    'ist der eingegebene Ton Teil der Lösungstonliste des Akkords
                    If Ist_Ton_Enthalten(Aufgaben(aktueller_akkord).Akkord_Töne, Tonliste(Index)) Then
                        'ist er richtig, muss er erst noch auf die Wegwerfliste geschrieben werden
                        If keine_weiteren_Töne_einzutragen = False And Ist_Ton_Enthalten(Soll_Tonliste, Tonliste(Index)) Then
                            Ton_Aus_Liste_Entfernen(Soll_Tonliste, Tonliste(Index), keine_weiteren_Töne_einzutragen)
                        End If

                        Noten(1, aktueller_akkord, Index + 1).Farbe = Brushes.Green
                    Else
                        Ton_is_wrong = True
                        Noten(1, aktueller_akkord, Index + 1).Farbe = Brushes.Red
                    End If
                End If
            Next


            ' A chord fails if any entered tone is outside the solution or the working list was
            ' not exhausted; all expected tones, not only the missing ones, are then listed from
            ' last to first.
            If Ton_is_wrong = True Or keine_weiteren_Töne_einzutragen = False Then
                For Soll_Index = Aufgaben(aktueller_akkord).Akkord_Töne.Length - 1 To 0 Step -1    'die Liste der bei diesem Akkord richtigen Töne wird durchgegangen...
                    Label_Count = Label_Count + 1
                    ausgabelabel(Label_Count) = New Label
                    With ausgabelabel(Label_Count)
                        .BackColor = Color.Transparent
                        .ForeColor = Color.Red
                        .Font = New Font("Arial", 8)
                        .Location = New Point(pos_X, y_pos)
                        .Text = md_skalen.Get_Nur_Ton_Name(Aufgaben(aktueller_akkord).Akkord_Töne(Soll_Index).TonNr, Aufgaben(aktueller_akkord).Akkord_Töne(Soll_Index).Vorzeichen)
                        .AutoSize = False
                        .Height = 15
                        ' Label width is the distance between the first two chord positions, taken
                        ' as the spacing of every slot.
                        .Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
                        .TextAlign = ContentAlignment.MiddleCenter
                    End With
                    frm_main.pnl_akk_aufschreiben_eingabe.Controls.Add(ausgabelabel(Label_Count))
                    ausgabelabel(Label_Count).BringToFront()
                    y_pos = y_pos + 15
                Next Soll_Index

            Else
                Label_Count = Label_Count + 1
                ausgabelabel(Label_Count) = New Label
                With ausgabelabel(Label_Count)
                    .BackColor = Color.White
                    .ForeColor = Color.Green
                    .Font = New Font("Arial", 8)
                    .Location = New Point(pos_X, y_pos)
                    .AutoSize = False
                    .Height = 15
                    .Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Text = "Richtig"
                End With
                frm_main.pnl_akk_aufschreiben_eingabe.Controls.Add(ausgabelabel(Label_Count))
                Richtig += 1

            End If
        Next aktueller_akkord

        ' Switches to the hand tool and disables the toolbar and voice editing so the graded notes
        ' can no longer be changed, then repaints with the new colours.
        TonsatzControl.btn_hand.Checked = True
        TonsatzControl.ToolStrip1.Enabled = False
        TonsatzControl.Edit_Stimme = 0
        TonsatzControl.Refresh()

        frm_einzelstatistik.Aufgabentyp = 10
        frm_einzelstatistik.Gesamtpunkte = Anzahl
        frm_einzelstatistik.Erreichte_Punkte = Richtig
        ' "/" divides as Double and the result is rounded to Integer; with Anzahl 3 and Richtig 2,
        ' 66.67 becomes 67 and falls in the 50-to-74 branch.
        Dim ratio As Integer = 100 / Anzahl * Richtig

        ' Bands are exactly 100, at least 75, at least 50, and the rest, each with its own text
        ' and image.
        If ratio = 100 Then
            frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(238)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")
        ElseIf ratio >= 75 Then
            frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(239)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")
        ElseIf ratio >= 50 Then
            frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(240)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = md_language.Übersetzen(241)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")
        End If

        frm_einzelstatistik.ShowDialog()
    End Sub

    ''' <summary>
    ''' Removes the first tone matching on TonNr and Vorzeichen by copying the last element into its
    ''' slot and truncating, so order is not kept: removing E from [C,E,G,B] gives [C,B,G]. A
    ''' one-element list keeps its element and only sets Schon_Alle_Entfernt. Lists longer than five
    ''' stay unchanged. ByRef is needed because ReDim Preserve replaces the array.
    ''' </summary>
    Private Sub Ton_Aus_Liste_Entfernen(ByRef Liste_Der_Töne() As md_harmonie.Ton_Info, ByVal Zu_Entfernender_Ton As md_harmonie.Ton_Info, ByRef Schon_Alle_Entfernt As Boolean)
        For Ton_Counter = 0 To Liste_Der_Töne.Length - 1
            If Liste_Der_Töne(Ton_Counter).TonNr = Zu_Entfernender_Ton.TonNr And Liste_Der_Töne(Ton_Counter).Vorzeichen = Zu_Entfernender_Ton.Vorzeichen Then
                If Liste_Der_Töne.Length = 1 Then
                    Schon_Alle_Entfernt = True
                    Exit For
                ElseIf Liste_Der_Töne.Length = 2 Then
                    If Ton_Counter = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(1)
                    End If
                    ReDim Preserve Liste_Der_Töne(0)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 3 Then
                    If Ton_Counter = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(2)
                    ElseIf Ton_Counter = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(2)
                    End If
                    ReDim Preserve Liste_Der_Töne(1)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 4 Then
                    If Ton_Counter = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(3)
                    ElseIf Ton_Counter = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(3)
                    ElseIf Ton_Counter = 2 Then
                        Liste_Der_Töne(2) = Liste_Der_Töne(3)
                    End If
                    ReDim Preserve Liste_Der_Töne(2)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 5 Then
                    If Ton_Counter = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(4)
                    ElseIf Ton_Counter = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(4)
                    ElseIf Ton_Counter = 2 Then
                        Liste_Der_Töne(2) = Liste_Der_Töne(4)
                    ElseIf Ton_Counter = 3 Then
                        Liste_Der_Töne(3) = Liste_Der_Töne(4)
                    End If
                    ReDim Preserve Liste_Der_Töne(3)
                    Exit For
                Else
                    'FEHLER - meiner Ansicht nach unmöglich
                    Exit For
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the full name built in vorbereiten (root name plus suffix); Nummer runs from 1 to
    ''' Anzahl.
    ''' </summary>
    Public Function Akk_Aufschreiben_Get_Akkord_Name(ByVal Nummer As Integer) As String
        Return Aufgaben(Nummer).Akkord_Bezeichnung
    End Function

    ''' <summary>
    ''' Linear search comparing only Vorzeichen and TonNr; the flag turns True on the first hit, and
    ''' an empty array gives False.
    ''' </summary>
    Private Function Ist_Ton_Enthalten(ByVal Ton_Möglichkeiten() As md_harmonie.Ton_Info, ByVal Ton As md_harmonie.Ton_Info) As Boolean
        Dim bisher_nicht_gefunden As Boolean = False
        For Index = 0 To Ton_Möglichkeiten.Length - 1
            If Ton.Vorzeichen = Ton_Möglichkeiten(Index).Vorzeichen And Ton.TonNr = Ton_Möglichkeiten(Index).TonNr Then
                bisher_nicht_gefunden = True
                Exit For
            End If
        Next
        Return bisher_nicht_gefunden
    End Function

    ''' <summary>
    ''' Reads the settings from frm_main, generates the tasks, loads an empty staff and lays out the
    ''' name labels, the instruction label and both panels.
    ''' </summary>
    Public Sub akk_aufschreiben_vorbereiten()
        TonsatzControl = New ctl_tonsatz
        TonsatzControl.Location = New Point(0, 38 + frm_main.pnl_ts_header.Height - 1)
        TonsatzControl.Height = 170
        Dim neuer_Akkord As Integer
        'Konfiguration einlesen
        Anzahl = frm_main.var_Akk_Aufschreiben.Anzahl
        Anordnung = frm_main.var_Akk_Aufschreiben.Anordnung
        Auswahl = frm_main.var_Akk_Aufschreiben.Auswahl

        ' Sized Anzahl so that chords can be numbered 1 to Anzahl.
        ReDim Aufgaben(Anzahl)
        ReDim lbl_akkorde(Anzahl)

        Randomize()
        Dim Random As New System.Random()
        For neuer_Akkord = 1 To Anzahl
            'Zufällige Akkordbezeichnung 
            Aufgaben(neuer_Akkord).Akkord_Bezeichnung = Auswahl(Random.Next(1, Auswahl.Count + 1))

            ' "moll" and "dur" become the suffixes "m" and "", because the final name is the root
            ' name followed by this suffix.
            If Aufgaben(neuer_Akkord).Akkord_Bezeichnung = "moll" Then
                Aufgaben(neuer_Akkord).Akkord_Bezeichnung = "m"
            End If
            If Aufgaben(neuer_Akkord).Akkord_Bezeichnung = "dur" Then
                Aufgaben(neuer_Akkord).Akkord_Bezeichnung = ""
            End If

            Dim Counter_Akkord As Integer = 0
            Dim Bezeichnung As String = Aufgaben(neuer_Akkord).Akkord_Bezeichnung
            Dim Leiterstufe As Integer

            'Zufällige Leiterstufe wählen und prüfen, ob es den Akkord auch gibt
            Do
                ' Next(-7, 8) yields a scale degree from -7 to 7; the loop draws again until
                ' md_harmonie returns more than one tone, so results with zero or one tone are
                ' treated as a chord that does not exist.
                Leiterstufe = Random.Next(-7, 8)
                Aufgaben(neuer_Akkord).Akkord_Töne = md_harmonie.Akkord_Töne(Bezeichnung, Leiterstufe)
            Loop While Aufgaben(neuer_Akkord).Akkord_Töne.Length <= 1
            ' Prepends the name of tone 0, the root, to the suffix.
            Aufgaben(neuer_Akkord).Akkord_Bezeichnung = md_akk_ablesen.Get_Ton_Bezeichnung(Aufgaben(neuer_Akkord).Akkord_Töne(0).TonNr, Aufgaben(neuer_Akkord).Akkord_Töne(0).Vorzeichen) + Aufgaben(neuer_Akkord).Akkord_Bezeichnung
        Next neuer_Akkord

        'Zufällig generierten Tonsatz listen
        Dim funktionen(Anzahl) As ctl_tonsatz.Funktionseigenschaft
        For Index = 1 To Anzahl
            funktionen(Index).Funktion = Aufgaben(Index).Akkord_Bezeichnung
            ReDim funktionen(Index).Zusatz(0)
            funktionen(Index).Zusatz(0) = ""
        Next

        'Tonsatz laden
        Dim akkorde(Anzahl) As ctl_tonsatz.Noten_Info
        TonsatzControl.Load_Tonsatz_Manuell(Anzahl, "", (0), 0, 1, akkorde, funktionen, (10))
        frm_main.Controls.Add(TonsatzControl)

        ReDim lbl_akkorde(Anzahl)
        Dim counter As Integer = 0
        'Akkordbezeichnungen anzeigen
        For a = 1 To Anzahl
            lbl_akkorde(a) = New Label
            lbl_akkorde(a).AutoSize = False
            ' Each name label spans one chord slot and sits 10 px down at that chord's x position.
            lbl_akkorde(a).Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
            lbl_akkorde(a).Location = New Point(TonsatzControl.ts_symbol_locations(a), 10)
            lbl_akkorde(a).TextAlign = ContentAlignment.TopCenter
            lbl_akkorde(a).BackColor = Color.Transparent
            lbl_akkorde(a).Text = Aufgaben(a).Akkord_Bezeichnung
            frm_main.pnl_akk_aufschreiben_eingabe.Controls.Add(lbl_akkorde(a))
        Next

        ' Gets its own bold Font instance, which deaktivieren disposes along with the label.
        Dim label_aufgabe As New Label
        With label_aufgabe
            .AutoSize = True
            .BackColor = Color.Transparent
            .Text = md_language.Übersetzen(236)
            .Font = New Font("Arial", 8, FontStyle.Bold)
            .Location = New Point(10, 10)
        End With

        frm_main.pnl_akk_aufschreiben_eingabe.Controls.Add(label_aufgabe)

        'Controls einfügen
        frm_main.pnl_akk_aufschreiben_eingabe.Visible = True
        ' Places the input panel directly below the staff, overlapping it by one pixel.
        frm_main.pnl_akk_aufschreiben_eingabe.Location = New Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)

        frm_main.pnl_akk_aufschreiben_header.Visible = True
        frm_main.pnl_akk_aufschreiben_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)
    End Sub

End Module
