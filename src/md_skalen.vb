''' <summary>
''' Runs a scale exercise. Skalen_Vorbereiten picks a random transposition within the semitone range
''' for the chosen difficulty, gets the scale's tones from Skalen_Töne, builds an empty notation
''' control with one note slot per tone and asks for the scale from its first tone.
''' Skalen_Überprüfen then compares the entered notes with those tones, colours each note green or
''' red, locks the control and fills frm_einzelstatistik with the score. Both methods share the
''' module-level Aufgabe and NotenCtl, so Skalen_Vorbereiten has to run before Skalen_Überprüfen or
''' Skalen_Get_Aufgabe. Skalen_Deaktivieren removes the control and the input panel's contents
''' again.
''' </summary>
Module md_skalen
    'Skalen
    Private Aufgabe As Aufgaben_Info
    ''' <summary>
    ''' Notation control created by Skalen_Vorbereiten and disposed by Skalen_Deaktivieren; it is
    ''' Nothing between those calls.
    ''' </summary>
    Private NotenCtl As ctl_tonsatz
    ''' <summary>
    ''' Current task. Töne holds the expected tones in scale order, and Töne(0) is the starting tone
    ''' named in the question.
    ''' </summary>
    Public Structure Aufgaben_Info
        Dim Töne() As md_harmonie.Ton_Info
        ''' <summary>
        ''' Scale name as chosen in frm_main.var_Skalen. It follows the starting tone in the
        ''' question text.
        ''' </summary>
        Dim SkalaBezeichnung As String
        Dim AufgabenNr As Integer
    End Structure
    ''' <summary>
    ''' Undoes Skalen_Vorbereiten. The notation control is taken off the main form before it is
    ''' disposed. The input panel's controls, which include the question and result labels, go to
    ''' Controls_Freigeben before the collection is cleared.
    ''' </summary>
    Public Sub Skalen_Deaktivieren()
        frm_main.Controls.Remove(NotenCtl)
        If NotenCtl IsNot Nothing Then NotenCtl.Dispose()
        NotenCtl = Nothing
        Controls_Freigeben(frm_main.pnl_skalen_eingabe)
        frm_main.pnl_skalen_eingabe.Controls.Clear()
    End Sub
    ''' <summary>
    ''' Task tone i is compared with Noten(1, i + 1, 4), so the note positions read are 1 to n. A
    ''' tone counts only if both TonNr and Vorzeichen match, so a differently spelled note of the
    ''' same pitch is marked wrong. The Farbe written here ends up in the caller's array.
    ''' </summary>
    Public Sub Skalen_Überprüfen(ByRef Noten(,,) As ctl_tonsatz.Noten_Info)
        Dim Richtig_Beantwortet As Integer = 0
        Dim i As Integer
        Dim Anz_Töne_Skala As Integer = Aufgabe.Töne.Length

        Dim Labels(Anz_Töne_Skala) As Label
        'Töne überprüfen
        For i = 0 To Anz_Töne_Skala - 1
            Labels(i) = New Label
            Labels(i).BackColor = Color.Transparent
            Labels(i).AutoSize = False
            Labels(i).Height = 20
            ' Each label is as wide as the gap between the first two symbol positions and starts
            ' at the x position of note i + 1, so the feedback lines up with the note columns.
            Labels(i).Width = NotenCtl.ts_symbol_locations(2) - NotenCtl.ts_symbol_locations(1)
            Labels(i).Location = New Point(NotenCtl.ts_symbol_locations(i + 1), 10)
            Labels(i).TextAlign = ContentAlignment.TopCenter

            If Noten(1, i + 1, 4).Tonhöhe = Aufgabe.Töne(i).TonNr And Noten(1, i + 1, 4).Vorzeichen = Aufgabe.Töne(i).Vorzeichen Then
                Labels(i).Text = Übersetzen(237)
                Labels(i).ForeColor = Color.Green
                Richtig_Beantwortet += 1
                Noten(1, (i + 1), 4).Farbe = Brushes.Green
            Else
                Labels(i).Text = Get_Nur_Ton_Name(Aufgabe.Töne(i).TonNr, Aufgabe.Töne(i).Vorzeichen) 'Diese Töne werden für eine korrekte Eingabe verwendet
                ' A wrong tone shows the expected name instead. For example, TonNr 4 with
                ' Vorzeichen 1 shows "fis" in German or "F#" in English.
                Labels(i).ForeColor = Color.Red
                Noten(1, (i + 1), 4).Farbe = Brushes.Red
            End If
            frm_main.pnl_skalen_eingabe.Controls.Add(Labels(i))
        Next
        'Hand anschalten
        NotenCtl.btn_hand.Checked = True
        ' Disabling the toolbar keeps the user from switching back to an input tool on the graded
        ' staff.
        NotenCtl.ToolStrip1.Enabled = False
        NotenCtl.Edit_Stimme = 0

        'Statistikdaten setzen
        frm_einzelstatistik.Aufgabentyp = 12 'Skalen
        frm_einzelstatistik.Gesamtpunkte = Anz_Töne_Skala 'Anzahl der Töne
        frm_einzelstatistik.Erreichte_Punkte = Richtig_Beantwortet 'Und hier die erreichten.

        ' The / operator yields a Double, which is rounded when assigned to Integer. With 7 tones
        ' and 6 correct, 100 / 7 * 6 = 85.71 becomes 86 and falls in the 75 band. With 8 tones and
        ' 4 correct the result is exactly 50.
        Dim Erreichte_Punkte As Integer = (100 / Anz_Töne_Skala) * Richtig_Beantwortet
        ' There are four bands: exactly 100, at least 75, at least 50, and below 50. Each band has
        ' its own text and smiley from the main image list.
        If Erreichte_Punkte = 100 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(460)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")
        ElseIf Erreichte_Punkte >= 75 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(461)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")
        ElseIf Erreichte_Punkte >= 50 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(462)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = Übersetzen(463)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")
        End If

        ' Modal, so control returns here only after the user closes the result dialog.
        frm_einzelstatistik.ShowDialog()
    End Sub
    ''' <summary>
    ''' Builds a new task and its input UI. Each call creates a fresh notation control and adds
    ''' another question label; removing them is left to Skalen_Deaktivieren.
    ''' </summary>
    Public Sub Skalen_Vorbereiten()
        'Initialisierung des Noten-Controls
        NotenCtl = New ctl_tonsatz
        ' Placed just below the header panel with one pixel of overlap. The input panel is later
        ' stacked under this control the same way.
        NotenCtl.Location = New Point(0, 38 + frm_main.pnl_ts_header.Height - 1)
        NotenCtl.Height = 170

        'Aufgabe zurücksetzen
        Aufgabe = Nothing


        'Schwierigkeitsgrad abfragen
        Dim WertebereichMin, WertebereichMax As Integer 'Unterer und oberer Wertebereich der in Halbtönen angegeben wird
        ' Random.Next excludes the upper bound, so difficulty 1 draws offsets from -7 to 7
        ' semitones and any other level from -2 to 2.
        If frm_main.var_Skalen.Schwierigkeit = 1 Then
            WertebereichMin = -7
            WertebereichMax = 8
        Else
            WertebereichMin = -2
            WertebereichMax = 3
        End If
        'Random Skala auswählen

        Dim Random_Obj As New Random()
        Dim Random_Anzahl_Halbtöne As Integer

        Randomize()
        ' The offset is drawn again until Skalen_Töne yields at least two tones; offsets that give
        ' a shorter scale are skipped.
        Do
            Random_Anzahl_Halbtöne = Random_Obj.Next(WertebereichMin, WertebereichMax)

            'Skalen_Töne ist eine Methode, die aus den Eingaben die Töne der Skala berechnet.
            Aufgabe.Töne = Skalen_Töne(frm_main.var_Skalen.Gewählte_Skala, Random_Anzahl_Halbtöne)
        Loop Until Aufgabe.Töne.Length > 1
        Aufgabe.SkalaBezeichnung = frm_main.var_Skalen.Gewählte_Skala

        ' Both arrays get Length + 1 slots, and slots 1 to n are filled. This matches the 1-based
        ' note positions read back in Skalen_Überprüfen.
        Dim Funktionseigenschaft(Aufgabe.Töne.Length) As ctl_tonsatz.Funktionseigenschaft
        Dim i As Integer = 0
        'Funktionseigenschaft mit Leerstrings beschicken
        For i = 1 To Aufgabe.Töne.Length
            Funktionseigenschaft(i).Funktion = ""
            Funktionseigenschaft(i).Basston = ""
            ReDim Funktionseigenschaft(i).Zusatz(0)
            Funktionseigenschaft(i).Zusatz(0) = ""
        Next
        Dim Noten_Info(Aufgabe.Töne.Length) As ctl_tonsatz.Noten_Info
        'Tonsatz laden Parameter ändern
        NotenCtl.Load_Tonsatz_Manuell(Aufgabe.Töne.Length, "", 0, 0, 1, Noten_Info, Funktionseigenschaft, 12)


        'Skalenpanel sichtbar machen
        frm_main.pnl_skalen_eingabe.Visible = True
        ' Stacked under the notation control with one pixel of overlap. It holds the question
        ' label and, after grading, one row of result labels.
        frm_main.pnl_skalen_eingabe.Location = New Point(0, NotenCtl.Location.Y + NotenCtl.Height - 1)
        frm_main.pnl_skalen_eingabe.Height = 50 'Für die Noteneingabe reicht ein Label. siehe unten

        frm_main.pnl_skalen.Visible = True
        frm_main.pnl_skalen.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)

        'Noten-Control auf den Tab einfügen
        frm_main.Controls.Add(NotenCtl)


        'Frage hinzufügen
        Dim Frage As Label
        Frage = New Label
        Frage.AutoSize = False
        Frage.Width = 100
        Frage.Height = 50
        Frage.Location = New Point(10, 10)
        Frage.BackColor = Color.Transparent
        Frage.ForeColor = Color.Black
        ' Prompt, starting tone and a hyphen, then a carriage return before the scale name, so the
        ' scale appears on the label's second line.
        Frage.Text = Übersetzen(464) & " " & Get_Nur_Ton_Name(Aufgabe.Töne(0).TonNr, Aufgabe.Töne(0).Vorzeichen) & "-" & Chr(13) & Aufgabe.SkalaBezeichnung
        'Label dem Eingabe-Panel hinzufügen.
        frm_main.pnl_skalen_eingabe.Controls.Add(Frage)

    End Sub
    ''' <summary>
    ''' Like Get_Nur_Ton_Name, but with an octave mark. In German, Oktave 0 adds one apostrophe and
    ''' 1 adds two; any other value, including -1, adds nothing. In English the octave number is
    ''' Oktave + 4, so Tonnummer 6, Vorzeichen 2, Oktave 0 gives "Ab4", or "as'" in German.
    ''' </summary>
    Private Function Get_Ton_Name(ByVal Tonnummer As Integer, ByVal Oktave As Integer, ByVal Vorzeichen As Integer) As String
        Dim TonName As String = ""
        If Aktuelle_Sprache = 0 Then 'Deutsch
            If Tonnummer = 1 Then
                TonName = "c"
            End If
            If Tonnummer = 2 Then
                TonName = "d"
            End If
            If Tonnummer = 3 Then
                TonName = "e"
            End If
            If Tonnummer = 4 Then
                TonName = "f"
            End If
            If Tonnummer = 5 Then
                TonName = "g"
            End If
            If Tonnummer = 6 Then
                TonName = "a"
            End If
            If Tonnummer = 7 Then
                TonName = "h"
            End If

            If Vorzeichen = 1 Then
                TonName = TonName & "is"
            End If

            ' German flats: h becomes "b", e and a take only "s" (es, as), and every other letter
            ' takes "es" (d becomes des). A Tonnummer outside 1 to 7 leaves the letter empty, so
            ' only the suffix is returned.
            If Vorzeichen = 2 And Tonnummer = 7 Then
                TonName = "b"
            ElseIf Vorzeichen = 2 And (Tonnummer = 3 Or Tonnummer = 6) Then
                TonName = TonName & "s"
            ElseIf Vorzeichen = 2 And Tonnummer <> 7 Then
                TonName = TonName & "es"
            End If

            If Oktave <> -1 Then
                If Oktave = 0 Then
                    TonName = TonName & "'"
                ElseIf Oktave = 1 Then
                    TonName = TonName & "''"
                End If
            End If
        Else
            If Tonnummer = 1 Then
                TonName = "C"
            End If
            If Tonnummer = 2 Then
                TonName = "D"
            End If
            If Tonnummer = 3 Then
                TonName = "E"
            End If
            If Tonnummer = 4 Then
                TonName = "F"
            End If
            If Tonnummer = 5 Then
                TonName = "G"
            End If
            If Tonnummer = 6 Then
                TonName = "A"
            End If
            If Tonnummer = 7 Then
                TonName = "B"
            End If

            If Vorzeichen = 1 Then
                TonName = TonName & "#"
            End If

            If Vorzeichen = 2 Then
                TonName = TonName & "b"
            End If
            TonName = TonName & ((Oktave + 4).ToString)
        End If
        Get_Ton_Name = TonName
    End Function
    ''' <summary>
    ''' Maps Tonnummer 1 to 7 (c to h, or C to B when Aktuelle_Sprache is not 0) and Vorzeichen 1
    ''' for sharp or 2 for flat to a name without octave. German sharps append "is" (fis) and
    ''' English ones "#". Any other Vorzeichen adds nothing.
    ''' </summary>
    Public Function Get_Nur_Ton_Name(ByVal Tonnummer As Integer, ByVal Vorzeichen As Integer) As String
        Dim TonName As String = ""
        If Aktuelle_Sprache = 0 Then 'Deutsch
            If Tonnummer = 1 Then
                TonName = "c"
            End If
            If Tonnummer = 2 Then
                TonName = "d"
            End If
            If Tonnummer = 3 Then
                TonName = "e"
            End If
            If Tonnummer = 4 Then
                TonName = "f"
            End If
            If Tonnummer = 5 Then
                TonName = "g"
            End If
            If Tonnummer = 6 Then
                TonName = "a"
            End If
            If Tonnummer = 7 Then
                TonName = "h"
            End If

            If Vorzeichen = 1 Then
                TonName = TonName & "is"
            End If

            ' Same German flat spelling as in Get_Ton_Name: Tonnummer 7 gives "b", 3 and 6 give
            ' "es" and "as", and 2 gives "des".
            If Vorzeichen = 2 And Tonnummer = 7 Then
                TonName = "b"
            ElseIf Vorzeichen = 2 And (Tonnummer = 3 Or Tonnummer = 6) Then
                TonName = TonName & "s"
            ElseIf Vorzeichen = 2 And Tonnummer <> 7 Then
                TonName = TonName & "es"
            End If

        Else
            If Tonnummer = 1 Then
                TonName = "C"
            End If
            If Tonnummer = 2 Then
                TonName = "D"
            End If
            If Tonnummer = 3 Then
                TonName = "E"
            End If
            If Tonnummer = 4 Then
                TonName = "F"
            End If
            If Tonnummer = 5 Then
                TonName = "G"
            End If
            If Tonnummer = 6 Then
                TonName = "A"
            End If
            If Tonnummer = 7 Then
                TonName = "B"
            End If

            If Vorzeichen = 1 Then
                TonName = TonName & "#"
            End If

            If Vorzeichen = 2 Then
                TonName = TonName & "b"
            End If
        End If
        Get_Nur_Ton_Name = TonName
    End Function

    ''' <summary>
    ''' Same text as the question label from Skalen_Vorbereiten, but on one line. It reads Aufgabe,
    ''' so it is only meaningful after Skalen_Vorbereiten has run.
    ''' </summary>
    Public Function Skalen_Get_Aufgabe() As String
        Return Übersetzen(464) & " " & Get_Nur_Ton_Name(Aufgabe.Töne(0).TonNr, Aufgabe.Töne(0).Vorzeichen) & "-" & Aufgabe.SkalaBezeichnung
    End Function
End Module
