''' <summary>
''' Runs a listening exercise: it loads a task from a text file, plays its audio a set number of
''' times after a countdown, then checks two typed answers and up to two typed justifications.
''' Hörbeispiele_Vorbereiten fills the module fields (accepted terms, answer texts, play count,
''' pause, audio path) that Timer1_Tick and Hörbeispiele_Überprüfen later read, so it must run
''' first. Hörbeispiele_Starten starts the one-second countdown, and each tick that reaches zero
''' plays the audio and stops the timer. HörbeispielFortsetzen restarts the countdown for the next
''' play until Anzahl plays are done. Hörbeispiele_Überprüfen scores by case-insensitive substring
''' match and shows the result in frm_einzelstatistik.
''' </summary>
Module md_hörbeispiele

    ' Variablendeklaration
    Private Anzahl As Integer
    ''' <summary>
    ''' Seconds counted down between plays; Verbleibende_Zeit is reloaded from this after every
    ''' play.
    ''' </summary>
    Private Pause As Integer
    ''' <summary>
    ''' Accepted terms from splitting one file line on commas; an answer is right if it contains any
    ''' of them.
    ''' </summary>
    Private Lösungen1() As String
    Private Lösungen2() As String
    Private Begründungen1() As String
    Private Begründungen2() As String
    ''' <summary>
    ''' True when the task file gives justification terms for question 1; it then adds one point to
    ''' the maximum and shows the justification box.
    ''' </summary>
    Private Begründung1 As Boolean = False
    Private Begründung2 As Boolean = False
    ''' <summary>
    ''' Text shown under an answer that matched none of its terms.
    ''' </summary>
    Private Anz_Lösung1 As String
    Private Anz_Lösung2 As String
    Private Anz_Begr1 As String
    Private Anz_Begr2 As String
    ''' <summary>
    ''' After preparation this holds the path of the temporary WAV copy, which is the file the timer
    ''' plays.
    ''' </summary>
    Private Datei_AUDIO As String
    ''' <summary>
    ''' Seconds left before the next play; the tick handler decrements it.
    ''' </summary>
    Private Verbleibende_Zeit As Integer
    ''' <summary>
    ''' Number of plays started so far, compared against Anzahl to decide whether another play is
    ''' allowed.
    ''' </summary>
    Private Aktuelle_Vorspielung As Integer
    ''' <summary>
    ''' Declared WithEvents so Timer1_Tick can handle its Tick event.
    ''' </summary>
    Private WithEvents Timer1 As New Timer

    ''' Funktion, um die Hörbeispiele zurückzusetzen
    Public Sub Hörbeispiele_zurücksetzen()
        ' Any exception from stopping the player is swallowed, so the timer below is still
        ' stopped.
        Try
            frm_main.MediaPlayer.Ctlcontrols.stop() ' Musikplayback beenden
        Catch e As Exception
        End Try
        ' Timer deaktivieren
        Timer1.Enabled = False
        Timer1.Stop()
    End Sub

    ''' Funktion, um zu überprüfen, bei welchen Hörbeispielen es sich um eine richtige Antwort handelt.
    Public Sub Hörbeispiele_Überprüfen()

        ' Variablendeklaration
        Dim Punkte As Integer = 0
        Dim i As Integer
        Dim t As Boolean
        ' The maximum score starts at 2, one per answer, and each enabled justification adds one,
        ' giving 2 to 4.
        Dim Anzahl_Punkte As Integer = 2    ' immer 2 Antworten (2. Frage wird erst bei der zweiten Zeile gestellt um somit den Benutzer nicht zu verwirren)
        Dim x As Integer
        Dim fehler As String


        ' Lösungen anzeigen
        frm_main.grd_hörbeispiele.Visible = True

        ' Timer ausschalten, falls noch angeschalten
        Timer1.Stop()
        Timer1.Enabled = False

        ' Player stoppen (falls nicht bereits komplett durchgelaufen)
        frm_main.MediaPlayer.Ctlcontrols.stop()

        ' Lösung 1 überprüfen
        i = 0
        t = False
        fehler = ""
        ' The first term found inside the lower-cased input gives one point and ends the loop, so
        ' several matching terms still give one point. Terms are used exactly as split, without
        ' trimming, so a space after a comma becomes part of the term.
        For i = 0 To Lösungen1.Length - 1
            If InStr(LCase(frm_main.txt_hörbeispiele_antwort1.Text), LCase(Lösungen1(i))) > 0 Then
                Punkte = Punkte + 1
                t = True
                frm_main.lbl_hörbeispiele_auflösung_antwort1.Text = Übersetzen(237)
                frm_main.lbl_hörbeispiele_auflösung_antwort1.ForeColor = Color.DarkGreen
                frm_main.txt_hörbeispiele_antwort1.BackColor = Color.LightGreen
                Exit For
            Else
                fehler = fehler & Lösungen1(i) & ", "
            End If
        Next
        If t = False Then
            ' Split always yields at least one term, so on a miss fehler ends in ", " and dropping
            ' the last two characters stays in range.
            fehler = Left(fehler, Len(fehler) - 2)
            ' On a miss the label shows the expected answer text from the file and the box turns
            ' orange-red.
            frm_main.lbl_hörbeispiele_auflösung_antwort1.Text = Anz_Lösung1
            frm_main.lbl_hörbeispiele_auflösung_antwort1.ForeColor = Color.DarkGreen
            frm_main.txt_hörbeispiele_antwort1.BackColor = Color.OrangeRed
        End If
        ' Lösung 2 überprüfen
        i = 0
        t = False
        fehler = ""
        For i = 0 To Lösungen2.Length - 1
            If InStr(LCase(frm_main.txt_hörbeispiele_antwort2.Text), LCase(Lösungen2(i))) > 0 Then
                Punkte = Punkte + 1
                t = True
                frm_main.lbl_hörbeispiele_auflösung_antwort2.Text = Übersetzen(237)
                frm_main.lbl_hörbeispiele_auflösung_antwort2.ForeColor = Color.DarkGreen
                frm_main.txt_hörbeispiele_antwort2.BackColor = Color.LightGreen
                Exit For
            Else
                fehler = fehler & Lösungen2(i) & ", "
            End If
        Next
        If t = False Then
            fehler = Left(fehler, Len(fehler) - 2)
            frm_main.lbl_hörbeispiele_auflösung_antwort2.Text = Anz_Lösung2
            frm_main.lbl_hörbeispiele_auflösung_antwort2.ForeColor = Color.DarkGreen
            frm_main.txt_hörbeispiele_antwort2.BackColor = Color.OrangeRed
        End If

        ' Begründung 1 überprüfen (wenn aktiviert)
        If Begründung1 = True Then
            Anzahl_Punkte = Anzahl_Punkte + 1
            i = 0
            t = False
            fehler = ""
            For i = 0 To Begründungen1.Length - 1
                If InStr(LCase(frm_main.txt_hörbeispiele_begründung1.Text), LCase(Begründungen1(i))) > 0 Then
                    Punkte = Punkte + 1
                    t = True
                    frm_main.lbl_hörbeispiele_auflösung_begründung1.Text = Übersetzen(237)
                    frm_main.lbl_hörbeispiele_auflösung_begründung1.ForeColor = Color.DarkGreen
                    frm_main.txt_hörbeispiele_begründung1.BackColor = Color.LightGreen
                    Exit For
                Else
                    fehler = fehler & Begründungen1(i) & ", "
                End If
            Next
            If t = False Then
                fehler = Left(fehler, Len(fehler) - 2)
                frm_main.lbl_hörbeispiele_auflösung_begründung1.Text = Anz_Begr1
                frm_main.lbl_hörbeispiele_auflösung_begründung1.ForeColor = Color.DarkGreen
                frm_main.txt_hörbeispiele_begründung1.BackColor = Color.OrangeRed
            End If
        End If

        ' Begründung 2 überprüfen (wenn aktiviert)
        If Begründung2 = True Then
            Anzahl_Punkte = Anzahl_Punkte + 1
            i = 0
            t = False
            fehler = ""
            For i = 0 To Begründungen2.Length - 1
                If InStr(LCase(frm_main.txt_hörbeispiele_begründung2.Text), LCase(Begründungen2(i))) > 0 Then
                    Punkte = Punkte + 1
                    t = True
                    frm_main.lbl_hörbeispiele_auflösung_begründung2.Text = Übersetzen(237)
                    frm_main.lbl_hörbeispiele_auflösung_begründung2.ForeColor = Color.DarkGreen
                    frm_main.txt_hörbeispiele_begründung2.BackColor = Color.LightGreen
                    Exit For
                Else
                    fehler = fehler & Begründungen2(i) & ", "
                End If
            Next
            If t = False Then
                fehler = Left(fehler, Len(fehler) - 2)
                frm_main.lbl_hörbeispiele_auflösung_begründung2.Text = Anz_Begr2
                frm_main.lbl_hörbeispiele_auflösung_begründung2.ForeColor = Color.DarkGreen
                frm_main.txt_hörbeispiele_begründung2.BackColor = Color.OrangeRed
            End If
        End If

        ' Statistikdaten der Aufgabe übertragen und anzeigen
        frm_einzelstatistik.Aufgabentyp = 18
        frm_einzelstatistik.Gesamtpunkte = Anzahl_Punkte
        frm_einzelstatistik.Erreichte_Punkte = Punkte


        ' Prozentsatz der erreichten Punkte anschauen und Bewertung anzeigen
        x = CInt((100 / Anzahl_Punkte) * Punkte)
        If x = 100 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(328)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")
        ElseIf x >= 75 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(329)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")
        ElseIf x >= 50 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(330)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = Übersetzen(331)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")
        End If

        ' Resultat anzeigen
        frm_einzelstatistik.ShowDialog()

    End Sub

    ''' Funktion, um den Timer zu starten
    Public Sub Hörbeispiele_Starten()
        ' Ticks come every 1000 ms, as set in Hörbeispiele_Vorbereiten, so the first play follows
        ' after the 5-second lead-in.
        Timer1.Start() ' Timer wieder einschalten
    End Sub

    ''' Funktion, um die Hörbeispiele vorzubereiten
    Public Sub Hörbeispiele_Vorbereiten()

        ' Variablendeklaration
        Dim Antwort1, Antwort2, Aufgabenstellung, Auswahl1, Auswahl2, Auswahl3, Auswahl4, Begründung_Text, XML_Datei As String
        Dim XML_Pfad As String
        Dim reader As IO.StreamReader
        Dim liste_tmp() As String
        Dim word_tmp As String


        ' Lösungen ausblenden
        frm_main.grd_hörbeispiele.Visible = False

        ' Timer zurücksetzen
        Timer1.Interval = 1000
        Timer1.Enabled = True
        Timer1.Stop()

        ' Vorspieloptionen laden
        Anzahl = frm_main.var_Hörbeispiele.Anzahl
        Pause = frm_main.var_Hörbeispiele.Pause
        ' Only the first countdown uses a fixed 5 seconds; later ones use Pause after each play.
        Verbleibende_Zeit = 5 ' 5 Sekunden Zeit vor dem Vorspielen
        Aktuelle_Vorspielung = 0

        frm_main.lbl_hörbeispiele_vorspielung.Text = Übersetzen(332) & " (0/" & Anzahl.ToString & ")" ' noch keine Vorspielung durchgeführt
        frm_main.lbl_hörbeispiele_verbleibende_zeit.Text = "5 " & Übersetzen(314) ' Sekunden vor der Vorspielung (XXX Secondi al via)
        frm_main.btn_starten.Enabled = True
        frm_main.btn_überprüfen.Enabled = False

        ' Aufgabennummer zuweisen
        frm_main.Aktuelle_AufgabenNr = 18
        ' Both panels take the toolbar's width so the three stack as one column.
        frm_main.pnl_hörbeispiele_eingabe.Width = frm_main.pnl_toolbar.Width
        frm_main.pnl_hörbeispiele_header.Width = frm_main.pnl_toolbar.Width

        ' Panel des Hörbeispiels anzeigen
        frm_main.pnl_hörbeispiele_eingabe.Visible = True
        frm_main.pnl_hörbeispiele_header.Visible = True
        frm_main.pnl_toolbar.Visible = True

        ' Panels der Hörbeispiele positionieren
        frm_main.pnl_toolbar.Location = New Point(12, 50)
        ' The input panel sits just below the toolbar and the header just above it, each
        ' overlapping by one pixel so the borders meet.
        frm_main.pnl_hörbeispiele_eingabe.Location = New Point(12, frm_main.pnl_toolbar.Location.Y + frm_main.pnl_toolbar.Height - 1)
        frm_main.pnl_hörbeispiele_header.Location = New Point(12, frm_main.pnl_toolbar.Location.Y - frm_main.pnl_hörbeispiele_header.Height + 1)

        ' allfällige vorhergegangene Antworten löschen
        With frm_main
            .lbl_hörbeispiele_auflösung_antwort1.Text = ""
            .lbl_hörbeispiele_auflösung_antwort2.Text = ""
            .lbl_hörbeispiele_auflösung_begründung1.Text = ""
            .lbl_hörbeispiele_auflösung_begründung2.Text = ""
        End With

        frm_main.txt_hörbeispiele_antwort1.BackColor = Color.White
        frm_main.txt_hörbeispiele_antwort2.BackColor = Color.White
        frm_main.txt_hörbeispiele_begründung1.BackColor = Color.White
        frm_main.txt_hörbeispiele_begründung2.BackColor = Color.White
        frm_main.txt_hörbeispiele_antwort1.Text = ""
        frm_main.txt_hörbeispiele_antwort2.Text = ""
        frm_main.txt_hörbeispiele_begründung1.Text = ""
        frm_main.txt_hörbeispiele_begründung2.Text = ""

        ' Aufgabe laden (gemäss zufall_generator)
        XML_Datei = Get_Aufgabe("18_")

        XML_Pfad = Pfad_XML & XML_Datei

        ' AUDIO-Datei und XML-Datei auslesen
        Datei_AUDIO = Pfad_AUDIO & XML_Datei.Replace("xml", "msl")

        ' AUDIO-Datei in Playlist laden
        frm_main.MediaPlayer.currentPlaylist.clear()

        ' Copying with overwrite replaces the previous temporary WAV, and the playlist was cleared
        ' just before so the player is not left on the old media.
        System.IO.File.Copy(Datei_AUDIO, Pfad_TEMP & "msltmp.wav", True)
        Datei_AUDIO = Pfad_TEMP & "msltmp.wav"

        ' XML-Datei laden
        reader = IO.File.OpenText(XML_Pfad)

        ' Aufgabenstellung, Antwort1, Antwort2 und Auswahl 1-4 definieren
        Aufgabenstellung = Trim(reader.ReadLine)
        Auswahl4 = Trim(reader.ReadLine)
        Auswahl3 = Trim(reader.ReadLine)
        Auswahl2 = Trim(reader.ReadLine)
        Auswahl1 = Trim(reader.ReadLine)

        ' Auswahlmöglichkeiten laden
        frm_main.grd_hörbeispiele.Rows.Clear()
        ' Every grid row gets four cells: label, value, label, value. The three rows show the
        ' statement and choices 4, 2, 3 and 1.
        ReDim liste_tmp(3)
        liste_tmp(0) = Übersetzen(333) ' Wahlmöglichkeiten
        liste_tmp(1) = Aufgabenstellung
        liste_tmp(2) = Übersetzen(334) ' Mögliche Kombinationen
        liste_tmp(3) = Auswahl4
        frm_main.grd_hörbeispiele.Rows.Add(liste_tmp)
        liste_tmp(0) = ""
        liste_tmp(1) = Auswahl2
        liste_tmp(2) = Übersetzen(335) ' mögliche Serien
        liste_tmp(3) = Auswahl3
        frm_main.grd_hörbeispiele.Rows.Add(liste_tmp)
        liste_tmp(0) = Übersetzen(336) ' Länge der Auftritte
        liste_tmp(1) = Auswahl1
        liste_tmp(2) = ""
        liste_tmp(3) = ""
        frm_main.grd_hörbeispiele.Rows.Add(liste_tmp)

        ' Antwort 1 definieren
        Antwort1 = Trim(reader.ReadLine)
        word_tmp = Trim(reader.ReadLine)
        ' A line without commas gives one term, the whole trimmed line.
        Lösungen1 = word_tmp.Split(CChar(","))

        ' Begründung 1 definieren (wenn vorhanden)
        Begründung_Text = Trim(reader.ReadLine)
        ' An empty justification line disables that justification, and Begründungen1 then keeps
        ' its old value but is not read.
        If Begründung_Text = "" Then
            Begründung1 = False
        Else
            Begründungen1 = Begründung_Text.Split(CChar(","))
            Begründung1 = True
        End If

        Anz_Lösung1 = Trim(reader.ReadLine)
        Anz_Begr1 = Trim(reader.ReadLine)

        ' Antwort 2 definieren
        Antwort2 = Trim(reader.ReadLine)
        word_tmp = Trim(reader.ReadLine)
        Lösungen2 = word_tmp.Split(CChar(","))

        ' Begründung 2 definieren (wenn vorhanden)
        Begründung_Text = Trim(reader.ReadLine)
        If Begründung_Text = "" Then
            Begründung2 = False
        Else
            Begründungen2 = Begründung_Text.Split(CChar(","))
            Begründung2 = True
        End If

        Anz_Lösung2 = Trim(reader.ReadLine)
        Anz_Begr2 = Trim(reader.ReadLine)

        ' Grösse der Textboxes anpassen, je nachdem, ob die Begründungen eingeschlossen sind
        If Begründung1 = True Then
            ' With a justification the answer box narrows to 389 to make room; without one it
            ' spans 762.
            frm_main.txt_hörbeispiele_antwort1.Width = 389
            frm_main.txt_hörbeispiele_begründung1.Visible = True
            frm_main.lbl_hörbeispiele_begründung1.Visible = True
        Else
            frm_main.txt_hörbeispiele_antwort1.Width = 762
            frm_main.txt_hörbeispiele_begründung1.Visible = False
            frm_main.lbl_hörbeispiele_begründung1.Visible = False
        End If

        If Begründung2 = True Then
            frm_main.txt_hörbeispiele_antwort2.Width = 389
            frm_main.txt_hörbeispiele_begründung2.Visible = True
            frm_main.lbl_hörbeispiele_begründung2.Visible = True
        Else
            frm_main.txt_hörbeispiele_antwort2.Width = 762
            frm_main.txt_hörbeispiele_begründung2.Visible = False
            frm_main.lbl_hörbeispiele_begründung2.Visible = False
        End If

        'Aufgabenstellung nachladen
        frm_main.lbl_hörbeispiele_aufgabe1.Text = Get_Aufgabenstellung(Antwort1, Begründung1)
        frm_main.lbl_hörbeispiele_aufgabe2.Text = Get_Aufgabenstellung(Antwort2, Begründung2)
        reader.Close()

    End Sub

    ''' Funktion, um je nach Überschrift die Fragestellung festzulegen
    Private Function Get_Aufgabenstellung(ByVal AufgabeBezeichnung As String, ByVal Begründung As Boolean) As String

        ' Variablendeklaration
        Dim text As String
        ' Default-Text zuweisen
        text = ""

        ' The heading is compared with the translated strings 337 to 341 and mapped to questions
        ' 342 to 346.
        If AufgabeBezeichnung = Übersetzen(337) Then text = Übersetzen(342) ' Dans quelle période :
        If AufgabeBezeichnung = Übersetzen(338) Then text = Übersetzen(343) ' Dans quel genre :
        If AufgabeBezeichnung = Übersetzen(339) Then text = Übersetzen(344) ' Quelle époque :
        If AufgabeBezeichnung = Übersetzen(340) Then text = Übersetzen(345) ' Quel compositeur :
        If AufgabeBezeichnung = Übersetzen(341) Then text = Übersetzen(346) ' A quelle instrument :

        ' Text auswerten
        If text = "" Then text = Übersetzen(347) & AufgabeBezeichnung ' Compléter par :

        ' Text dynamisch (un)vollständig erstellen
        If Begründung = True Then text = text & " " & Übersetzen(348) ' (en justifiant votre choix)

        ' Funktionsrückgabe = Resultat
        Return text
    End Function

    ''' Timer-Funktion, um bei jedem Vorspielen den Timer wieder zurückzustellen
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Runs once per second while the timer is running, and the label shows the new remaining
        ' time.
        Verbleibende_Zeit = Verbleibende_Zeit - 1
        frm_main.lbl_hörbeispiele_verbleibende_zeit.Text = Verbleibende_Zeit.ToString & " " & Übersetzen(314) ' Sekunden vor der Vorspielung (XXX Secondi al via)
        ' At zero the timer stops for the play and the countdown is reloaded from Pause. Example
        ' with Anzahl 3 and Pause 10: 5 s, play 1, resume, 10 s, play 2, resume, 10 s, play 3.
        If Verbleibende_Zeit = 0 Then
            Aktuelle_Vorspielung = Aktuelle_Vorspielung + 1
            Verbleibende_Zeit = Pause
            Timer1.Stop() ' Timer anhalten
            frm_main.lbl_hörbeispiele_vorspielung.Text = Übersetzen(332) & " (" & Aktuelle_Vorspielung.ToString & "/" & Anzahl.ToString & ")" ' Vorspielung XXX von XXX
            ' The playlist is rebuilt from the temporary WAV on every play, so each play starts
            ' from the beginning.
            frm_main.MediaPlayer.currentPlaylist.clear()
            frm_main.MediaPlayer.currentPlaylist.appendItem(frm_main.MediaPlayer.newMedia(Datei_AUDIO))
            frm_main.MediaPlayer.Ctlcontrols.play() ' Musik abspielen
        End If
    End Sub

    ''' Funktion, um eine allfällige Pause bei den Hörbeispielen fortzusetzen
    Public Sub HörbeispielFortsetzen()
        ' Restarts only while fewer than Anzahl plays have started, so after the last play the
        ' timer stays stopped and the label is left as it is.
        If Aktuelle_Vorspielung < Anzahl Then
            Timer1.Start()
            frm_main.lbl_hörbeispiele_verbleibende_zeit.Text = Verbleibende_Zeit.ToString & " " & Übersetzen(314) ' Sekunden vor der Vorspielung (XXX Secondi al via)
        End If
    End Sub

End Module
