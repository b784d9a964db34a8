''' <summary>
''' Checks and completes four-voice harmony exercises written against harmonic function symbols,
''' scoring every chord with one shared penalty function. Tonsatz_Überprüfen and Tonsatz_Lösen_Neu
''' both copy the note grid into a table of voices by position, with voice 0 the bass and voice 3
''' the given top part. Both then derive each position's chord tones and key, and a bracketed
''' function borrows its key from the next unbracketed one. Tonsatz_Überprüfen passes every position
''' in ascending order to Tonsatz_Akkordprüfung with reporting on, which fills the error list and
''' colors notes of the control that ts_laden creates and ts_zurücksetzen disposes.
''' Tonsatz_Lösen_Neu keeps voice 3, builds the first chord by nearest-note rules, then scores every
''' tone and octave combination for voices 0 to 2 at each later position and writes back the
''' cheapest. The module-level key, mode, note count and Stimmlagen are set by the two entry points
''' and read by the scoring function, which also rewrites Stimmlagen.
''' </summary>
Module md_tonsatz
    ''' <summary>
    ''' The control the module reports into: ts_laden creates it, Tonsatz_Akkordprüfung writes
    ''' messages, parallels and note colors into it when reporting, and ts_zurücksetzen removes it.
    ''' Reporting therefore needs ts_laden to have run first.
    ''' </summary>
    Private TonsatzControl As ctl_tonsatz

    ''' <summary>
    ''' One chord at one position: its function entry and four voice tones, index 0 the bass up to
    ''' index 3. Töne is an array, so copying the structure shares that array; code that must keep
    ''' an earlier chord either clones the array or later assigns a new one.
    ''' </summary>
    Structure Akkord_Info
        Public Funktion As ctl_tonsatz.Funktionseigenschaft
        Public Töne() As md_harmonie.Ton_Info
    End Structure

    ''' <summary>
    ''' Chord tones of one position together with the key number they were built in, so a bracketed
    ''' function's borrowed key reaches the scoring call.
    ''' </summary>
    Structure Funktionsnoten_Info
        Public Funktionstöne() As md_harmonie.Ton_Info
        Public Funktionstonart As Integer
    End Structure

    ''' <summary>
    ''' One row of the interval table in Tonsatz_Akkordprüfung, indexed by semitones: whether
    ''' parallel motion in that interval is charged, and the translated label used in the message.
    ''' </summary>
    Structure Parallelen_Info
        Public Verboten As Boolean
        Public Bezeichnugn As String
    End Structure

    ''' <summary>
    ''' Inclusive range of a voice, given as lowest and highest octave plus step number. Range tests
    ''' turn both bounds into pitches with accidental 0.
    ''' </summary>
    Structure Stimmlagen_Info
        Public Oktave_Min As Integer
        Public Oktave_Max As Integer
        Public TonNr_Min As Integer
        Public TonNr_Max As Integer
    End Structure

    Structure Intervall_Parallenen
        Public Intervall As Integer
        Public Ziel_Stimme As Integer
    End Structure

    ''' <summary>
    ''' Key number, mode flag and note count of the current exercise. An entry point sets them
    ''' before any scoring call, and Tonsatz_Akkordprüfung reads Ist_Moll and Anzahl_Noten from
    ''' here.
    ''' </summary>
    Private Tonart As Integer
    Private Ist_Moll As Boolean
    Private Anzahl_Noten As Integer

    ''' <summary>
    ''' Penalty weights summed by Tonsatz_Akkordprüfung, where a lower total means a better chord
    ''' and a negative weight is a bonus. Their sizes set the solver's priorities: a note out of
    ''' range (100000) outweighs a wrong or missing tone (10000), which outweighs every
    ''' voice-leading cost. The search therefore settles range and chord tones first and uses the
    ''' smaller weights to choose among the chords that remain.
    ''' </summary>
    Private F_Außerhalb_Stimmlage As Integer = 100000
    Private F_Stimmen_Überschneidung As Integer = 500
    Private F_Quintparallele As Integer = 70
    Private F_Verdeckte_Parallele As Integer = 0
    Private F_Oktavparallele As Integer = 50
    Private F_Gleicher_Ton_Bleibt_Nicht_Liegen As Integer = 50
    Private F_Sprungfaktor As Integer = 5
    Private F_Ton_Fehlt As Integer = 10000
    Private F_Falscher_Ton As Integer = 10000
    Private F_Basston_Verdoppeln As Integer = 100
    Private F_Eine_Linie_Ermäßigung As Integer = 4
    Private F_Eine_Linie_Ermäßigung_Bass As Integer = 0
    Private F_Septime_Nicht_Abgeleitet As Integer = 30
    Private F_Terz_Nicht_Aufgeleitet As Integer = 30
    Private F_ligatur_Nicht_Eingehalten As Integer = 500
    Private F_Ton_Bleibt_Liegen_Bonus As Integer = -25
    Private F_Übermäßiger_Sekundschritt As Integer = 50
    Private F_None_Nicht_Abgeleitet As Integer = 30
    Private F_Terz_Vedoppeln_TS As Integer = 100

    ''' <summary>
    ''' Ranges of voices 0 to 3. Both entry points fill them, but Tonsatz_Akkordprüfung refills them
    ''' on every call with a higher top for voice 0, and any code that runs after the first scoring
    ''' call sees those values.
    ''' </summary>
    Private Stimmlagen(3) As Stimmlagen_Info

    ''' <summary>
    ''' Marks a written exercise. It copies the grid into a voices-by-position table, works out each
    ''' position's chord tones and key, and tags each written note with its role in that chord. It
    ''' then scores every position in order with reporting on. ts_noten is indexed (staff, position,
    ''' slot), and positions run from 1 to ts_anzahl_noten, so ts_funktionen needs that upper index.
    ''' ts_tongeschlecht 0 clears Ist_Moll, and any other value sets it.
    ''' </summary>
    Public Sub Tonsatz_Überprüfen(ByVal ts_funktionen() As ctl_tonsatz.Funktionseigenschaft, ByRef ts_noten(,,) As ctl_tonsatz.Noten_Info, ByVal ts_tonart As Integer, ByVal ts_tongeschlecht As Integer, ByVal ts_anzahl_noten As Integer)
        Stimmlagen(0).Oktave_Min = -2
        Stimmlagen(0).TonNr_Min = 3
        Stimmlagen(0).Oktave_Max = -1
        Stimmlagen(0).TonNr_Max = 6
        Stimmlagen(1).Oktave_Min = -1
        Stimmlagen(1).TonNr_Min = 1
        Stimmlagen(1).Oktave_Max = 0
        Stimmlagen(1).TonNr_Max = 6
        Stimmlagen(2).Oktave_Min = -1
        Stimmlagen(2).TonNr_Min = 5
        Stimmlagen(2).Oktave_Max = 1
        Stimmlagen(2).TonNr_Max = 3
        Stimmlagen(3).Oktave_Min = 0
        Stimmlagen(3).TonNr_Min = 1
        Stimmlagen(3).Oktave_Max = 1
        Stimmlagen(3).TonNr_Max = 6

        ' Positions are 1-based. Index 0 stays at its default, and that default is what an empty
        ' first function inherits below.
        Dim funktionen(ts_funktionen.Length - 1) As ctl_tonsatz.Funktionseigenschaft
        Anzahl_Noten = ts_anzahl_noten
        Tonart = ts_tonart
        If ts_tongeschlecht = 0 Then
            Ist_Moll = False
        Else
            Ist_Moll = True
        End If

        Dim f1 As Integer
        Dim f2 As Integer
        Dim f3 As Integer
        ' TonNr_SST(voice, position): voice 0 comes from staff 3 slot 1, and voices 1, 2 and 3
        ' come from staff 1 slots 1, 2 and 4. Get_TN_Takt and Get_TN_Stimme give back the same
        ' mapping.
        Dim TonNr_SST(3, Anzahl_Noten) As md_harmonie.Ton_Info
        For f1 = 1 To Anzahl_Noten
            funktionen(f1) = ts_funktionen(f1)
            TonNr_SST(0, f1).Oktave = ts_noten(3, f1, 1).Oktave
            TonNr_SST(1, f1).Oktave = ts_noten(1, f1, 1).Oktave
            TonNr_SST(2, f1).Oktave = ts_noten(1, f1, 2).Oktave
            TonNr_SST(3, f1).Oktave = ts_noten(1, f1, 4).Oktave
            TonNr_SST(0, f1).TonNr = ts_noten(3, f1, 1).Tonhöhe
            TonNr_SST(1, f1).TonNr = ts_noten(1, f1, 1).Tonhöhe
            TonNr_SST(2, f1).TonNr = ts_noten(1, f1, 2).Tonhöhe
            TonNr_SST(3, f1).TonNr = ts_noten(1, f1, 4).Tonhöhe
            TonNr_SST(0, f1).Vorzeichen = ts_noten(3, f1, 1).Vorzeichen
            TonNr_SST(1, f1).Vorzeichen = ts_noten(1, f1, 1).Vorzeichen
            TonNr_SST(2, f1).Vorzeichen = ts_noten(1, f1, 2).Vorzeichen
            TonNr_SST(3, f1).Vorzeichen = ts_noten(1, f1, 4).Vorzeichen
            TonNr_SST(0, f1).Belegt = ts_noten(3, f1, 1).Belegt
            TonNr_SST(1, f1).Belegt = ts_noten(1, f1, 1).Belegt
            TonNr_SST(2, f1).Belegt = ts_noten(1, f1, 2).Belegt
            TonNr_SST(3, f1).Belegt = ts_noten(1, f1, 4).Belegt
        Next

        f1 = 0

        Dim funktionsnoten(Anzahl_Noten) As Funktionsnoten_Info
        Dim ton_neu(Anzahl_Noten) As md_harmonie.Ton_Info
        Dim ton_buf As New md_harmonie.Ton_Info
        Dim momentane_tonart(0) As md_harmonie.Ton_Info
        Dim momentane_tonart_nr As Integer
        momentane_tonart_nr = Tonart


        For f1 = 1 To Anzahl_Noten
            ' An empty or blank function repeats the previous position's function.
            If Trim(funktionen(f1).Funktion) = "" Then
                funktionen(f1).Funktion = funktionen(f1 - 1).Funktion
            End If

            ' A function containing "(" borrows the key of the first later function without "(".
            ' That chord is built in the exercise key, its Besonderheit-1 tone is turned into a
            ' key number by Get_Tonart_By_Grundton, and the bracketed chord is built in that key
            ' with the mode flag False. Each bracketed position in a run repeats the forward
            ' search. If no unbracketed function follows, the key number left from the previous
            ' position is used.
            If InStr(funktionen(f1).Funktion, "(") > 0 Then

                f2 = 0
                For f2 = f1 + 1 To Anzahl_Noten
                    If InStr(funktionen(f2).Funktion, "(") = 0 Then
                        momentane_tonart_nr = Get_Tonart_By_Grundton(ts_get_ton_from_töne(1, md_harmonie.Funktions_Töne(funktionen(f2).Funktion, Zusätze_Zusammenfügen(funktionen(f2).Zusatz), Tonart, Ist_Moll)))
                        Exit For
                    End If
                Next

                funktionsnoten(f1).Funktionstöne = md_harmonie.Funktions_Töne(funktionen(f1).Funktion, Zusätze_Zusammenfügen(funktionen(f1).Zusatz), momentane_tonart_nr, False)
                funktionsnoten(f1).Funktionstonart = momentane_tonart_nr
            Else
                ' Outside brackets every chord is built in the exercise key and mode.
                momentane_tonart_nr = Tonart
                funktionsnoten(f1).Funktionstöne = md_harmonie.Funktions_Töne(funktionen(f1).Funktion, Zusätze_Zusammenfügen(funktionen(f1).Zusatz), momentane_tonart_nr, Ist_Moll)
                funktionsnoten(f1).Funktionstonart = momentane_tonart_nr
            End If


            ' Tags each written note with the Besonderheit of the chord tone it matches by step
            ' number and accidental, ignoring octave. A note that matches no chord tone keeps 0.
            ' The resolution and suspension rules in Tonsatz_Akkordprüfung read these tags.
            f3 = 0
            f2 = 0
            For f2 = 0 To 3
                f3 = 0
                For f3 = 0 To funktionsnoten(f1).Funktionstöne.Length - 1
                    If TonNr_SST(f2, f1).TonNr = funktionsnoten(f1).Funktionstöne(f3).TonNr And TonNr_SST(f2, f1).Vorzeichen = funktionsnoten(f1).Funktionstöne(f3).Vorzeichen Then
                        TonNr_SST(f2, f1).Besonderheit = funktionsnoten(f1).Funktionstöne(f3).Besonderheit
                    End If

                Next
            Next
        Next

        Dim akkord1 As New Akkord_Info
        Dim akkord2 As New Akkord_Info
        Dim akkord3 As New Akkord_Info


        ' akkord1 gets one array that is overwritten at every position, which is why every copy
        ' taken from it below is cloned.
        akkord1.Töne = New md_harmonie.Ton_Info(3) {}


        f2 = 0
        ' Walks the positions with three chords: akkord1 is the current chord, akkord3 the
        ' previous one and akkord2 the first chord.
        For f2 = 1 To Anzahl_Noten

            akkord1.Funktion = funktionen(f2)
            akkord1.Töne(0) = TonNr_SST(0, f2)
            akkord1.Töne(1) = TonNr_SST(1, f2)
            akkord1.Töne(2) = TonNr_SST(2, f2)
            akkord1.Töne(3) = TonNr_SST(3, f2)

            ' At position 1 the start chord and the previous chord are both the first chord
            ' itself. Cloning keeps them unchanged when akkord1's array is overwritten later.
            If f2 = 1 Then
                akkord2.Funktion = akkord1.Funktion
                akkord2.Töne = akkord1.Töne.Clone
                akkord3.Funktion = akkord1.Funktion
                akkord3.Töne = akkord1.Töne.Clone
            End If


            ' Scores position f2 as the chord that follows akkord3, with reporting on. The
            ' returned score is dropped, because only the messages and colors matter here. The
            ' loop must run in ascending order, since messages for f2 - 1 go into the collection
            ' that the previous call created.
            Tonsatz_Akkordprüfung(akkord3, funktionsnoten(f2).Funktionstonart, akkord1, funktionsnoten(f2).Funktionstonart, akkord2, True, f2)

            ' akkord3 becomes the previous chord for the next position. Without the clone it would
            ' share akkord1's array, and the two chords would always be equal.
            akkord3.Funktion = akkord1.Funktion
            akkord3.Töne = akkord1.Töne.Clone


        Next


    End Sub
    ''' <summary>
    ''' Creates the exercise control just below the header panel and loads a file into it. The file
    ''' is the one named in var_Tonsatz or, when that is empty, the one Get_Aufgabe returns for a
    ''' key built from "2_", the difficulty and "_". It then adds the control to the form and shows
    ''' the header. ts_zurücksetzen undoes what this adds.
    ''' </summary>
    Public Sub ts_laden()
        TonsatzControl = New ctl_tonsatz
        TonsatzControl.Location = New Point(0, 38 + frm_main.pnl_ts_header.Height - 1)

        Dim ts_datei As String
        If frm_main.var_Tonsatz.Datei = "" Then
            ' The returned name is resolved under data\xml in the program path.
            ts_datei = md_xml.Pfad_Programm & "data\xml\" & md_xml.Get_Aufgabe("2_" & frm_main.var_Tonsatz.Schwierigkeitsgrad.ToString & "_")
        Else
            ts_datei = frm_main.var_Tonsatz.Datei.Trim
        End If

        TonsatzControl.Load_Tonsatz_Datei(ts_datei, 2)
        frm_main.Controls.Add(TonsatzControl)

        frm_main.pnl_ts_header.Visible = True
        ' Only the horizontal position is reset, and the header keeps its vertical place.
        frm_main.pnl_ts_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)

    End Sub


    ''' <summary>
    ''' Fills voices 0 to 2 of an exercise whose voice 3 is given. The first chord is built
    ''' directly: the bass follows the function's rule and is placed near the middle of its range,
    ''' voice 2 takes the nearest allowed tone at or below voice 3, and voice 1 takes the remaining
    ''' tone at or below voice 2. Each later chord is the cheapest candidate given only the chord
    ''' chosen just before it. An earlier choice is never revised.
    ''' </summary>
    Public Sub Tonsatz_Lösen_Neu(ByVal ts_funktionen() As ctl_tonsatz.Funktionseigenschaft, ByRef ts_noten(,,) As ctl_tonsatz.Noten_Info, ByVal ts_tonart As Integer, ByVal ts_tongeschlecht As Integer, ByVal ts_anzahl_noten As Integer)

        Stimmlagen(0).Oktave_Min = -2
        Stimmlagen(0).TonNr_Min = 3
        Stimmlagen(0).Oktave_Max = -1
        Stimmlagen(0).TonNr_Max = 6
        Stimmlagen(1).Oktave_Min = -1
        Stimmlagen(1).TonNr_Min = 1
        Stimmlagen(1).Oktave_Max = 0
        Stimmlagen(1).TonNr_Max = 6
        Stimmlagen(2).Oktave_Min = -1
        Stimmlagen(2).TonNr_Min = 5
        Stimmlagen(2).Oktave_Max = 1
        Stimmlagen(2).TonNr_Max = 3
        Stimmlagen(3).Oktave_Min = 0
        Stimmlagen(3).TonNr_Min = 1
        Stimmlagen(3).Oktave_Max = 1
        Stimmlagen(3).TonNr_Max = 6

        Dim funktionen(ts_funktionen.Length - 1) As ctl_tonsatz.Funktionseigenschaft
        Anzahl_Noten = ts_anzahl_noten
        Tonart = ts_tonart
        If ts_tongeschlecht = 0 Then
            Ist_Moll = False
        Else
            Ist_Moll = True
        End If


        Dim f1 As Integer
        Dim f2 As Integer
        ' Unlike the copy in Tonsatz_Überprüfen, this one leaves Belegt unset, because every chord
        ' built later sets it itself.
        Dim TonNr_SST(3, Anzahl_Noten) As md_harmonie.Ton_Info
        For f1 = 1 To Anzahl_Noten
            funktionen(f1) = ts_funktionen(f1)
            TonNr_SST(0, f1).Oktave = ts_noten(3, f1, 1).Oktave
            TonNr_SST(1, f1).Oktave = ts_noten(1, f1, 1).Oktave
            TonNr_SST(2, f1).Oktave = ts_noten(1, f1, 2).Oktave
            TonNr_SST(3, f1).Oktave = ts_noten(1, f1, 4).Oktave
            TonNr_SST(0, f1).TonNr = ts_noten(3, f1, 1).Tonhöhe
            TonNr_SST(1, f1).TonNr = ts_noten(1, f1, 1).Tonhöhe
            TonNr_SST(2, f1).TonNr = ts_noten(1, f1, 2).Tonhöhe
            TonNr_SST(3, f1).TonNr = ts_noten(1, f1, 4).Tonhöhe
            TonNr_SST(0, f1).Vorzeichen = ts_noten(3, f1, 1).Vorzeichen
            TonNr_SST(1, f1).Vorzeichen = ts_noten(1, f1, 1).Vorzeichen
            TonNr_SST(2, f1).Vorzeichen = ts_noten(1, f1, 2).Vorzeichen
            TonNr_SST(3, f1).Vorzeichen = ts_noten(1, f1, 4).Vorzeichen
        Next

        f1 = 0

        Dim funktionsnoten(Anzahl_Noten) As Funktionsnoten_Info
        ' Holds the chord tones of the first position only.
        Dim momentane_tonart(Anzahl_Noten) As md_harmonie.Ton_Info
        Dim ton_neu As New md_harmonie.Ton_Info
        Dim primo_erlaubte_toene(0) As md_harmonie.Ton_Info
        Dim momentane_tonart_nr As Integer
        momentane_tonart_nr = Tonart


        ' Same function and key derivation as in Tonsatz_Überprüfen, without tagging the written
        ' notes.
        For f1 = 1 To Anzahl_Noten
            If Trim(funktionen(f1).Funktion) = "" Then
                funktionen(f1).Funktion = funktionen(f1 - 1).Funktion
            End If

            If InStr(funktionen(f1).Funktion, "(") > 0 Then

                f2 = 0
                For f2 = f1 + 1 To Anzahl_Noten
                    If InStr(funktionen(f2).Funktion, "(") = 0 Then
                        momentane_tonart_nr = Get_Tonart_By_Grundton(ts_get_ton_from_töne(1, md_harmonie.Funktions_Töne(funktionen(f2).Funktion, Zusätze_Zusammenfügen(funktionen(f2).Zusatz), Tonart, Ist_Moll)))
                        Exit For
                    End If
                Next

                funktionsnoten(f1).Funktionstöne = md_harmonie.Funktions_Töne(funktionen(f1).Funktion, Zusätze_Zusammenfügen(funktionen(f1).Zusatz), momentane_tonart_nr, False)
                funktionsnoten(f1).Funktionstonart = momentane_tonart_nr
            Else
                momentane_tonart_nr = Tonart
                funktionsnoten(f1).Funktionstöne = md_harmonie.Funktions_Töne(funktionen(f1).Funktion, Zusätze_Zusammenfügen(funktionen(f1).Zusatz), momentane_tonart_nr, Ist_Moll)
                funktionsnoten(f1).Funktionstonart = momentane_tonart_nr
            End If
        Next

        ' The first chord is prepared on its own. Each of its Zusatz entries containing "-" loses
        ' its last character, so "4-" becomes "4".
        f1 = 1
        Dim Original_zusatz() As String = funktionen(f1).Zusatz.Clone


        If InStr(Zusätze_Zusammenfügen(funktionen(f1).Zusatz), "-") > 0 Then
            f2 = 0
            For f2 = 0 To funktionen(f1).Zusatz.Length - 1
                If InStr(funktionen(f1).Zusatz(f2), "-") > 0 Then
                    funktionen(f1).Zusatz(f2) = Mid(funktionen(f1).Zusatz(f2), 1, Len(funktionen(f1).Zusatz(f2)) - 1)
                End If
            Next
        End If


        ' Key and chord tones of the first chord, derived as in the loop above but from the
        ' shortened Zusatz list.
        If InStr(funktionen(f1).Funktion, "(") > 0 Then

            f2 = 0
            For f2 = f1 + 1 To Anzahl_Noten
                If InStr(funktionen(f2).Funktion, "(") = 0 Then
                    momentane_tonart_nr = Get_Tonart_By_Grundton(ts_get_ton_from_töne(1, md_harmonie.Funktions_Töne(funktionen(f2).Funktion, Zusätze_Zusammenfügen(funktionen(f2).Zusatz), Tonart, Ist_Moll)))
                    Exit For
                End If
            Next

            momentane_tonart = md_harmonie.Funktions_Töne(funktionen(f1).Funktion, Zusätze_Zusammenfügen(funktionen(f1).Zusatz), momentane_tonart_nr, False)
        Else
            momentane_tonart_nr = Tonart
            momentane_tonart = md_harmonie.Funktions_Töne(funktionen(f1).Funktion, Zusätze_Zusammenfügen(funktionen(f1).Zusatz), momentane_tonart_nr, Ist_Moll)
        End If

        ' Bass tone rule. With no Basston the Besonderheit-1 tone is used, or the Besonderheit-3
        ' tone when the function contains "x". Basston "0" also takes Besonderheit 3, and any
        ' other Basston is read as a number and selects that Besonderheit. A Besonderheit that is
        ' missing from the chord yields the default tone.
        If funktionen(f1).Basston = "" Then
            If InStr(funktionen(f1).Funktion, "x") > 0 Then
                ton_neu = ts_get_ton_from_töne(3, momentane_tonart)
            Else
                ton_neu = ts_get_ton_from_töne(1, momentane_tonart)
            End If
        ElseIf funktionen(f1).Basston = "0" Then
            ton_neu = ts_get_ton_from_töne(3, momentane_tonart)
        Else
            ton_neu = ts_get_ton_from_töne(Val(funktionen(f1).Basston), momentane_tonart)
        End If


        ' TonNr_SST(0, 0) is never filled, so its step number is 0 and the bass octave is the one
        ' nearest the middle of voice 0's range.
        ton_neu = ts_get_näheste_note(Stimmlagen(0), ton_neu, TonNr_SST(0, f1 - 1), False)
        TonNr_SST(0, f1) = ton_neu

        ' Candidates for the two inner voices are the chord tones whose step number differs from
        ' both the bass and voice 3; accidentals are not compared. primo_moment starts at -1, so
        ' the first candidate overwrites the empty element 0 and each later one grows the array by
        ' one.
        Dim primo_moment As Integer
        f2 = 0
        primo_moment = -1
        For f2 = 0 To momentane_tonart.Length - 1
            If Not (momentane_tonart(f2).TonNr = TonNr_SST(0, f1).TonNr) And Not (momentane_tonart(f2).TonNr = TonNr_SST(3, f1).TonNr) Then
                primo_moment = primo_moment + 1
                ReDim Preserve primo_erlaubte_toene(primo_moment)
                primo_erlaubte_toene(primo_moment) = momentane_tonart(f2)
            End If
        Next

        ' With a single candidate the bass tone is added as a second option, so the two inner
        ' voices still get two tones. Example: chord steps 1, 3 and 5 with the bass on 1 and voice
        ' 3 on 5 leave only 3, and 1 is appended.
        If primo_moment = 0 Then
            primo_moment = primo_moment + 1
            ReDim Preserve primo_erlaubte_toene(primo_moment)
            primo_erlaubte_toene(primo_moment) = TonNr_SST(0, f1)
        End If

        ' Voice 2 takes the candidate that can sit closest at or below voice 3 within its range.
        ton_neu = ts_nächster_ton(TonNr_SST(3, f1), Stimmlagen(2), primo_erlaubte_toene)
        TonNr_SST(2, f1) = ton_neu

        ' Keeps one candidate for voice 1. If voice 2 took element 0, element 1 moves down;
        ' otherwise element 0 stays. With three candidates and voice 2 taking element 2, voice 1
        ' gets element 0.
        If ton_neu.TonNr = primo_erlaubte_toene(0).TonNr And ton_neu.Vorzeichen = primo_erlaubte_toene(0).Vorzeichen Then
            primo_erlaubte_toene(0) = primo_erlaubte_toene(1)
            ReDim Preserve primo_erlaubte_toene(0)
        Else
            ReDim Preserve primo_erlaubte_toene(0)
        End If

        ' Voice 1 is placed at or below voice 2 in the same way.
        ton_neu = ts_nächster_ton(TonNr_SST(2, f1), Stimmlagen(1), primo_erlaubte_toene)
        TonNr_SST(1, f1) = ton_neu

        Dim akkord2 As New Akkord_Info
        Dim bester_akkord As New Akkord_Info
        Dim akkord1 As New Akkord_Info
        Dim akkord3 As Akkord_Info

        akkord1.Funktion = funktionen(1)
        akkord1.Töne = New md_harmonie.Ton_Info(3) {}
        akkord1.Töne(0) = TonNr_SST(0, 1)
        akkord1.Töne(1) = TonNr_SST(1, 1)
        akkord1.Töne(2) = TonNr_SST(2, 1)
        akkord1.Töne(3) = TonNr_SST(3, 1)
        ' Marks all four voices as set so that the parallel and common-tone checks treat the first
        ' chord as complete.
        For f1 = 0 To 3
            akkord1.Töne(f1).Belegt = True
        Next

        ' akkord2 is the start chord for every later scoring call. It shares akkord1's array at
        ' this point, but akkord1 gets a fresh clone at each position below, so akkord2 keeps the
        ' first chord.
        akkord2 = akkord1

        f1 = 0
        ' For each later position every octave and chord-tone combination for voices 0, 1 and 2 is
        ' scored against the previously chosen chord. Tonsatz_Akkordprüfung lifts voice 0's top to
        ' octave 0, so the bass loop spans octaves -2 to -1 at position 2 and -2 to 0 afterwards.
        ' For a triad that makes 2·3·2·3·3·3 = 324 scoring calls at position 2 and 486 at each
        ' later position.
        For f1 = 2 To Anzahl_Noten
            Dim momentaner_wert As Long
            ' A candidate must score below this start value, and ties keep the candidate found
            ' first.
            momentaner_wert = 1000000
            For f2 = Stimmlagen(0).Oktave_Min To Stimmlagen(0).Oktave_Max

                Dim f5 As Integer
                For f5 = 0 To funktionsnoten(f1).Funktionstöne.Length - 1

                    Dim f6 As Integer
                    For f6 = Stimmlagen(1).Oktave_Min To Stimmlagen(1).Oktave_Max

                        Dim f7 As Integer
                        For f7 = 0 To funktionsnoten(f1).Funktionstöne.Length - 1

                            Dim f8 As Integer
                            For f8 = Stimmlagen(2).Oktave_Min To Stimmlagen(2).Oktave_Max

                                Dim f9 As Integer
                                For f9 = 0 To funktionsnoten(f1).Funktionstöne.Length - 1


                                    ' akkord3 is reset and given a new array for every candidate,
                                    ' so the bester_akkord stored earlier, which holds the old
                                    ' array, stays intact. Octaves are not filtered here; tones
                                    ' out of range are left to the 100000 charge.
                                    akkord3 = Nothing
                                    ReDim akkord3.Töne(3)
                                    akkord3.Funktion = funktionen(f1)
                                    akkord3.Töne(0).Belegt = True
                                    akkord3.Töne(0).Oktave = f2
                                    akkord3.Töne(0).TonNr = funktionsnoten(f1).Funktionstöne(f5).TonNr
                                    akkord3.Töne(0).Vorzeichen = funktionsnoten(f1).Funktionstöne(f5).Vorzeichen
                                    akkord3.Töne(1).Belegt = True
                                    akkord3.Töne(1).Oktave = f6
                                    akkord3.Töne(1).TonNr = funktionsnoten(f1).Funktionstöne(f7).TonNr
                                    akkord3.Töne(1).Vorzeichen = funktionsnoten(f1).Funktionstöne(f7).Vorzeichen
                                    akkord3.Töne(2).Belegt = True
                                    akkord3.Töne(2).Oktave = f8
                                    akkord3.Töne(2).TonNr = funktionsnoten(f1).Funktionstöne(f9).TonNr
                                    akkord3.Töne(2).Vorzeichen = funktionsnoten(f1).Funktionstöne(f9).Vorzeichen
                                    ' Voice 3 is the given note and never changes.
                                    akkord3.Töne(3) = TonNr_SST(3, f1)
                                    akkord3.Töne(3).Belegt = True

                                    Dim momentaner_wert_neu As Long
                                    ' Scored without reporting. f1 is passed as the position, so
                                    ' the motion and parallel rules, which need a position above
                                    ' 1, apply.
                                    momentaner_wert_neu = Tonsatz_Akkordprüfung(akkord1, funktionsnoten(f1 - 1).Funktionstonart, akkord3, funktionsnoten(f1).Funktionstonart, akkord2, False, f1)

                                    If momentaner_wert_neu < momentaner_wert Then
                                        momentaner_wert = momentaner_wert_neu
                                        bester_akkord = akkord3
                                    End If

                                Next
                            Next
                        Next
                    Next
                Next
            Next

            ' The winner becomes the result for this position and the previous chord for the next
            ' position. The clone keeps akkord1's array separate from bester_akkord's.
            TonNr_SST(0, f1) = bester_akkord.Töne(0)
            TonNr_SST(1, f1) = bester_akkord.Töne(1)
            TonNr_SST(2, f1) = bester_akkord.Töne(2)
            akkord1.Töne = bester_akkord.Töne.Clone
            akkord1.Funktion = bester_akkord.Funktion


        Next

        f1 = 0
        ' Writes voices 0 to 2 back through the same grid mapping in black. Voice 3's notes are
        ' left untouched.
        For f1 = 1 To Anzahl_Noten
            ts_noten(3, f1, 1).Vorzeichen = TonNr_SST(0, f1).Vorzeichen
            ts_noten(3, f1, 1).Oktave = TonNr_SST(0, f1).Oktave
            ts_noten(3, f1, 1).Tonhöhe = TonNr_SST(0, f1).TonNr
            ts_noten(3, f1, 1).Belegt = True
            ts_noten(3, f1, 1).Farbe = Brushes.Black

            ts_noten(1, f1, 1).Vorzeichen = TonNr_SST(1, f1).Vorzeichen
            ts_noten(1, f1, 1).Oktave = TonNr_SST(1, f1).Oktave
            ts_noten(1, f1, 1).Tonhöhe = TonNr_SST(1, f1).TonNr
            ts_noten(1, f1, 1).Belegt = True
            ts_noten(1, f1, 1).Farbe = Brushes.Black

            ts_noten(1, f1, 2).Vorzeichen = TonNr_SST(2, f1).Vorzeichen
            ts_noten(1, f1, 2).Oktave = TonNr_SST(2, f1).Oktave
            ts_noten(1, f1, 2).Tonhöhe = TonNr_SST(2, f1).TonNr
            ts_noten(1, f1, 2).Belegt = True
            ts_noten(1, f1, 2).Farbe = Brushes.Black
        Next
    End Sub


    ''' <summary>
    ''' Sums the F_ weights for Akkord2 as the chord that follows Akkord1; 0 means no rule fired,
    ''' and the common-tone bonus can push the total below 0. Start_Akkord is the first chord of the
    ''' exercise and gives each voice its reference pitch in the motion cost. With
    ''' Fehler_Einspeisung set, the same findings are also written to TonsatzControl as messages for
    ''' Stelle or Stelle - 1, red note colors and parallels entries. Stelle is the 1-based position
    ''' of Akkord2.
    ''' </summary>
    Private Function Tonsatz_Akkordprüfung(ByVal Akkord1 As Akkord_Info, ByVal Tonart1 As Integer, ByVal Akkord2 As Akkord_Info, ByVal Tonart2 As Integer, ByVal Start_Akkord As Akkord_Info, Optional Fehler_Einspeisung As Boolean = False, Optional Stelle As Integer = 0) As Long 'Liefert einen Wert um wie viel der Akkord2 weniger geeignet ist als Bester akkord
        Dim Wert_Akkord2 As Long
        Wert_Akkord2 = 0

        Dim laufvariable As Integer


        Dim Stellen2(3) As Integer
        Dim Im_Takt_Varianse_SST(3, 3) As Integer


        ' Interval table indexed by semitones 0 to 200. Only 7 and 12 are marked forbidden, so
        ' compound intervals such as 19 or 24 are not charged as parallels. Entries 0 and 2 carry
        ' labels only.
        Dim Parallelen_Save(200) As Parallelen_Info
        For laufvariable = 0 To 200 : Parallelen_Save(laufvariable) = Nothing : Next laufvariable

        laufvariable = 0
        Parallelen_Save(12).Verboten = True
        Parallelen_Save(12).Bezeichnugn = Übersetzen(468)
        Parallelen_Save(7).Verboten = True
        Parallelen_Save(7).Bezeichnugn = Übersetzen(469)
        Parallelen_Save(2).Verboten = False
        Parallelen_Save(2).Bezeichnugn = Übersetzen(470)
        Parallelen_Save(0).Verboten = False
        Parallelen_Save(0).Bezeichnugn = Übersetzen(471)


        Dim Parallelen_Intevall_Nr() As Integer
        Dim Parallelen_Stimmblok_Nr() As Integer
        ReDim Parallelen_Intevall_Nr(0)
        ReDim Parallelen_Stimmblok_Nr(0)

        Dim Fehler_Beschreibung$ = ""

        ' Refills the module-wide ranges on every call. Here voice 0 reaches step 3 of octave 0
        ' instead of the entry points' step 6 of octave -1, and the solver's bass loop then uses
        ' this wider range too.
        Stimmlagen(0).Oktave_Min = -2
        Stimmlagen(0).TonNr_Min = 3
        Stimmlagen(0).Oktave_Max = 0
        Stimmlagen(0).TonNr_Max = 3
        Stimmlagen(1).Oktave_Min = -1
        Stimmlagen(1).TonNr_Min = 1
        Stimmlagen(1).Oktave_Max = 0
        Stimmlagen(1).TonNr_Max = 6
        Stimmlagen(2).Oktave_Min = -1
        Stimmlagen(2).TonNr_Min = 5
        Stimmlagen(2).Oktave_Max = 1
        Stimmlagen(2).TonNr_Max = 3
        Stimmlagen(3).Oktave_Min = 0
        Stimmlagen(3).TonNr_Min = 1
        Stimmlagen(3).Oktave_Max = 1
        Stimmlagen(3).TonNr_Max = 6


        ' Clears the parallels list and this position's error flag and message collection.
        ' Messages for Stelle - 1 further down go into the collection the previous call created,
        ' so positions must be scored in ascending order.
        If Fehler_Einspeisung Then
            ReDim TonsatzControl.ts_parallelen(0)
            TonsatzControl.ts_fehlerliste(Stelle).Fehler = False
            For laufvariable = 1 To Anzahl_Noten
                TonsatzControl.ts_fehlerliste(Stelle).Beschreibung = New Collection()
            Next laufvariable
        End If

        laufvariable = 0

        ' Range check for voices 0 to 2 only, because voice 3 is the given part. A set note
        ' outside its range costs 100000, and an unset note costs 10000.
        For laufvariable = 0 To 2
            If Akkord2.Töne(laufvariable).Belegt Then
                If Not (Liegt_Ton_In_Stimme(Akkord2.Töne(laufvariable), Stimmlagen(laufvariable))) Then
                    If Fehler_Einspeisung Then
                        TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                        TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(472) & Get_Stimmen_Name(laufvariable) & Übersetzen(473))
                        If laufvariable = 0 Then
                            TonsatzControl.TaktNoten(3, Stelle, 1).Farbe = Brushes.Red
                        Else
                            TonsatzControl.TaktNoten(1, Stelle, laufvariable).Farbe = Brushes.Red
                        End If
                    End If
                    Wert_Akkord2 = Wert_Akkord2 + F_Außerhalb_Stimmlage
                End If
            Else
                If Fehler_Einspeisung Then
                    TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                    TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(472) & Get_Stimmen_Name(laufvariable) & Übersetzen(474))
                    If laufvariable = 0 Then
                        TonsatzControl.TaktNoten(3, Stelle, 1).Farbe = Brushes.Red
                    Else
                        TonsatzControl.TaktNoten(1, Stelle, laufvariable).Farbe = Brushes.Red
                    End If
                End If
                Wert_Akkord2 = Wert_Akkord2 + F_Ton_Fehlt
            End If
        Next laufvariable
Stimmen_Überschneidung_und_Quint_Oktav_Parallel:
        Dim l1 As Integer
        Dim l2 As Integer

        Dim Bass_Takt_Ton As Integer
        Bass_Takt_Ton = 0

        ' The motion rules need a previous chord, so position 1 skips them. Only the pairs with l1
        ' = l2 add anything to the score, so each voice is compared with its own note in the
        ' previous chord.
        If Stelle > 1 Then

            For l1 = 0 To 3
                For l2 = 0 To 3
                    Dim abstand_1_Akkord1 As Integer
                    Dim abstand_2_Akkord1 As Integer
                    Dim abstand_Akkord1 As Integer
                    abstand_1_Akkord1 = md_h1.Get_MIDI_Tonhöhe(Akkord1.Töne(l1).Oktave, Akkord1.Töne(l1).TonNr, Akkord1.Töne(l1).Vorzeichen)
                    abstand_2_Akkord1 = md_h1.Get_MIDI_Tonhöhe(Akkord2.Töne(l2).Oktave, Akkord2.Töne(l2).TonNr, Akkord2.Töne(l2).Vorzeichen)
                    ' Signed motion of the voice in semitones, positive when it rises.
                    abstand_Akkord1 = abstand_2_Akkord1 - abstand_1_Akkord1

                    Im_Takt_Varianse_SST(l1, l2) = abstand_Akkord1
                    If l1 = l2 Then
                        ' Spacing cost for voices 1 to 3: the distance below voice 3 with integer
                        ' division by 3. Voice 3 at 72 and voice 1 at 60 add 12 \ 3 = 4, and voice
                        ' 3 itself adds 0.
                        If l2 > 0 Then
                            Wert_Akkord2 = Wert_Akkord2 + (Int(md_h1.Get_MIDI_Tonhöhe(Akkord2.Töne(3).Oktave, Akkord2.Töne(3).TonNr, Akkord2.Töne(3).Vorzeichen)) - Int(md_h1.Get_MIDI_Tonhöhe(Akkord2.Töne(l2).Oktave, Akkord2.Töne(l2).TonNr, Akkord2.Töne(l2).Vorzeichen))) \ 3
                        End If
                        Bass_Takt_Ton = md_h1.Get_MIDI_Tonhöhe(Start_Akkord.Töne(l1).Oktave, Start_Akkord.Töne(l1).TonNr, Start_Akkord.Töne(l1).Vorzeichen)
                        ' If the voice moves back toward its pitch in the first chord and ends at
                        ' most 2 semitones past it, each semitone costs F_Sprungfaktor minus the
                        ' discount. Upper voices pay 5 - 4
                        ' = 1, and voice 0 pays 5 - 0 = 5. Any other move costs 5 per semitone. A
                        ' 4-semitone move therefore costs 4 or 20.
                        If ((Bass_Takt_Ton < abstand_1_Akkord1) And (abstand_Akkord1 < 0) And (Bass_Takt_Ton - abstand_2_Akkord1 <= 2)) Or (Bass_Takt_Ton > abstand_1_Akkord1 And abstand_Akkord1 > 0 And abstand_2_Akkord1 - Bass_Takt_Ton <= 2) Then
                            If l1 = 0 Then
                                Wert_Akkord2 = Wert_Akkord2 + (Math.Abs(abstand_Akkord1) * (F_Sprungfaktor - F_Eine_Linie_Ermäßigung_Bass))
                            Else
                                Wert_Akkord2 = Wert_Akkord2 + (Math.Abs(abstand_Akkord1) * (F_Sprungfaktor - F_Eine_Linie_Ermäßigung))
                            End If
                        Else
                            Wert_Akkord2 = Wert_Akkord2 + (Math.Abs(abstand_Akkord1) * (F_Sprungfaktor))
                        End If

                        ' A move of exactly three semitones between neighbouring step numbers, or
                        ' between steps 7 and 1, costs 50 more; step 6 to step 7 three semitones
                        ' apart is such a move. The message goes to the previous position, and
                        ' both notes are colored.
                        If Math.Abs(abstand_Akkord1) = 3 Then
                            Dim sprung_intevall_buffer
                            sprung_intevall_buffer = Math.Abs(Akkord2.Töne(l2).TonNr - Akkord1.Töne(l1).TonNr)
                            If sprung_intevall_buffer = 1 Or (Akkord2.Töne(l2).TonNr = 1 And Akkord1.Töne(l1).TonNr = 7) Or (Akkord2.Töne(l2).TonNr = 7 And Akkord1.Töne(l1).TonNr = 1) Then
                                Wert_Akkord2 = Wert_Akkord2 + F_Übermäßiger_Sekundschritt
                                If Fehler_Einspeisung Then
                                    TonsatzControl.ts_fehlerliste(Stelle - 1).Fehler = True
                                    TonsatzControl.ts_fehlerliste(Stelle - 1).Beschreibung.Add("exclamation.png|" & Übersetzen(472) & Get_Stimmen_Name(l1) & Übersetzen(475))
                                    If l1 = 0 Then
                                        TonsatzControl.TaktNoten(3, Stelle - 1, 1).Farbe = Brushes.Red
                                    Else
                                        TonsatzControl.TaktNoten(1, Stelle - 1, l1).Farbe = Brushes.Red
                                    End If
                                    If l2 = 0 Then
                                        TonsatzControl.TaktNoten(3, Stelle, 1).Farbe = Brushes.Red
                                    Else
                                        TonsatzControl.TaktNoten(1, Stelle, l2).Farbe = Brushes.Red
                                    End If
                                End If
                            End If
                        End If

                        ' Moves over 7 semitones are only reported, because their cost is already
                        ' in the per-semitone charge above.
                        If Fehler_Einspeisung And Math.Abs(abstand_Akkord1) > 7 Then
                            TonsatzControl.ts_fehlerliste(Stelle - 1).Fehler = True
                            TonsatzControl.ts_fehlerliste(Stelle - 1).Beschreibung.Add("exclamation.png|" & Übersetzen(472) & Get_Stimmen_Name(l1) & Übersetzen(476))
                        End If


                    End If
                Next l2
            Next l1
        End If


        'Überprüfen auf Stimmen-Überschneidung
        For laufvariable = 0 To 3
            Stellen2(laufvariable) = md_h1.Get_MIDI_Tonhöhe(Akkord2.Töne(laufvariable).Oktave, Akkord2.Töne(laufvariable).TonNr, Akkord2.Töne(laufvariable).Vorzeichen)
        Next laufvariable

        ' Crossing checks on pitch numbers. The bass must not lie above any set upper voice, voice
        ' 1 must lie between the bass and voices 2 and 3, and voice 2 between voices 0 and 1 below
        ' and voice 3 above. Equal pitches pass. A voice that breaks its rule adds 500 once,
        ' however many neighbours it crosses. Voice 3 has no check of its own, but any voice
        ' crossing it is caught by that voice's check.
        Dim ueberschneidung_gefunden As Boolean
        ueberschneidung_gefunden = True
        If Akkord2.Töne(0).Belegt Then
            If Stellen2(0) <= Stellen2(1) Or Not (Akkord2.Töne(1).Belegt) Then
                If Stellen2(0) <= Stellen2(2) Or Not (Akkord2.Töne(2).Belegt) Then
                    If Stellen2(0) <= Stellen2(3) Or Not (Akkord2.Töne(3).Belegt) Then
                        ueberschneidung_gefunden = False
                    End If
                End If
            End If
        Else
            ueberschneidung_gefunden = False
        End If

        If ueberschneidung_gefunden Then
            If Fehler_Einspeisung Then
                TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(472) & Get_Stimmen_Name(0) & Übersetzen(477))
                TonsatzControl.TaktNoten(3, Stelle, 1).Farbe = Brushes.Red
            End If
            Wert_Akkord2 = Wert_Akkord2 + F_Stimmen_Überschneidung
        End If

        ueberschneidung_gefunden = True
        If Akkord2.Töne(1).Belegt Then
            If Stellen2(1) >= Stellen2(0) Or Not (Akkord2.Töne(0).Belegt) Then
                If Stellen2(1) <= Stellen2(2) Or Not (Akkord2.Töne(2).Belegt) Then
                    If Stellen2(1) <= Stellen2(3) Or Not (Akkord2.Töne(3).Belegt) Then
                        ueberschneidung_gefunden = False
                    End If
                End If
            End If
        Else
            ueberschneidung_gefunden = False
        End If

        If ueberschneidung_gefunden Then
            If Fehler_Einspeisung Then
                TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(472) & Get_Stimmen_Name(1) & Übersetzen(477))
                TonsatzControl.TaktNoten(1, Stelle, 1).Farbe = Brushes.Red
            End If
            Wert_Akkord2 = Wert_Akkord2 + F_Stimmen_Überschneidung
        End If

        ueberschneidung_gefunden = True
        If Akkord2.Töne(2).Belegt Then
            If Stellen2(2) >= Stellen2(0) Or Not (Akkord2.Töne(0).Belegt) Then
                If Stellen2(2) >= Stellen2(1) Or Not (Akkord2.Töne(1).Belegt) Then
                    If Stellen2(2) <= Stellen2(3) Or Not (Akkord2.Töne(3).Belegt) Then
                        ueberschneidung_gefunden = False
                    End If
                End If
            End If
        Else
            ueberschneidung_gefunden = False
        End If

        If ueberschneidung_gefunden Then
            If Fehler_Einspeisung Then
                TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(472) & Get_Stimmen_Name(2) & Übersetzen(477))
                TonsatzControl.TaktNoten(1, Stelle, 2).Farbe = Brushes.Red
            End If
            Wert_Akkord2 = Wert_Akkord2 + F_Stimmen_Überschneidung
        End If

loesen_akkord2:
        Dim schon_alle_entfernt As Boolean
        schon_alle_entfernt = False

        ' The working list starts as the chord's tones. Each voice that sounds a chord tone
        ' removes one entry, so what is left at the end are chord tones that no voice holds.
        Dim Möglichkeiten_akkord2() As md_harmonie.Ton_Info

        ' Ist_Moll is always passed here. Funktions_Töne builds a bracketed chord as major anyway,
        ' as the callers do.
        Möglichkeiten_akkord2 = md_harmonie.Funktions_Töne(Akkord2.Funktion.Funktion, Zusätze_Zusammenfügen(Akkord2.Funktion.Zusatz), Tonart2, Ist_Moll)

        ' Membership is tested against this untouched copy, so a tone doubled in a second voice
        ' still counts as a chord tone after its entry has left the working list.
        Dim Original_Möglichkeiten_akkord2() As md_harmonie.Ton_Info = Möglichkeiten_akkord2.Clone
        Dim Basston_Neu As md_harmonie.Ton_Info

        ' Expected bass tone, chosen by the same Basston rule that Tonsatz_Lösen_Neu uses for its
        ' first chord.
        If Akkord2.Funktion.Basston = "" Then
            If InStr(Akkord2.Funktion.Funktion, "x") > 0 Then
                Basston_Neu = ts_get_ton_from_töne(3, Möglichkeiten_akkord2)
            Else
                Basston_Neu = ts_get_ton_from_töne(1, Möglichkeiten_akkord2)
            End If
        ElseIf Akkord2.Funktion.Basston = "0" Then
            Basston_Neu = ts_get_ton_from_töne(3, Möglichkeiten_akkord2)
        Else
            Basston_Neu = ts_get_ton_from_töne(Val(Akkord2.Funktion.Basston), Möglichkeiten_akkord2)
        End If

        Dim basston_temp As md_harmonie.Ton_Info
        basston_temp = Basston_Neu

        ' The bass must match that tone in step number and accidental, in any octave. Anything
        ' else, an empty bass included, costs 10000.
        If Basston_Neu.Vorzeichen = Akkord2.Töne(0).Vorzeichen And Basston_Neu.TonNr = Akkord2.Töne(0).TonNr And Akkord2.Töne(0).Belegt Then
            Ton_Aus_Liste_Entfernen(Möglichkeiten_akkord2, Akkord2.Töne(0), schon_alle_entfernt)
        Else
            Wert_Akkord2 = Wert_Akkord2 + F_Falscher_Ton
            If Fehler_Einspeisung Then
                TonsatzControl.TaktNoten(Get_TN_Takt(0), Stelle, Get_TN_Stimme(0)).Farbe = Brushes.Red
                TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(472) & Get_Stimmen_Name(0) & Übersetzen(478) & md_skalen.Get_Nur_Ton_Name(Basston_Neu.TonNr, Basston_Neu.Vorzeichen) & Übersetzen(479))
            End If
        End If

        laufvariable = 0
        ' Upper voices: a chord tone removes its first match from the working list, so doubling a
        ' tone removes nothing the second time and costs nothing. A set note outside the chord
        ' costs 10000, and an unset note adds nothing here.
        For laufvariable = 1 To 3
            If Ist_Ton_Enthalten(Original_Möglichkeiten_akkord2, Akkord2.Töne(laufvariable)) And Akkord2.Töne(laufvariable).Belegt Then
                If Not (schon_alle_entfernt) Then
                    Ton_Aus_Liste_Entfernen(Möglichkeiten_akkord2, Akkord2.Töne(laufvariable), schon_alle_entfernt)
                End If
            ElseIf Akkord2.Töne(laufvariable).Belegt Then
                Wert_Akkord2 = Wert_Akkord2 + F_Falscher_Ton
                If Fehler_Einspeisung Then
                    TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                    TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(472) & Get_Stimmen_Name(laufvariable) & Übersetzen(480))
                    TonsatzControl.TaktNoten(Get_TN_Takt(laufvariable), Stelle, Get_TN_Stimme(laufvariable)).Farbe = Brushes.Red
                End If
            End If
        Next laufvariable

        Dim Tonart_hinzufuegen As Boolean
        Tonart_hinzufuegen = False

        ' Reached only while some chord tones are still unsounded.
        If Not (schon_alle_entfernt) Then
            Dim laufariabel As Integer

            ' Dominant-seventh rule: a function containing "d" in either case, a Zusatz list
            ' containing "7" and no Basston allow the Besonderheit-5 tone to be left out. If the
            ' full chord had four tones, Tonart_hinzufuegen then applies the bass-doubling check
            ' below just as for triads. The loop exits right after the removal, so the shortened
            ' list is not walked further.
            If InStr(LCase(Akkord2.Funktion.Funktion), "d") > 0 And InStr(Zusätze_Zusammenfügen(Akkord2.Funktion.Zusatz), "7") > 0 And Akkord2.Funktion.Basston = "" Then
                laufariabel = 0
                For laufariabel = 0 To Möglichkeiten_akkord2.Length - 1
                    If Möglichkeiten_akkord2(laufariabel).Besonderheit = 5 Then
                        Ton_Aus_Liste_Entfernen(Möglichkeiten_akkord2, Möglichkeiten_akkord2(laufariabel), schon_alle_entfernt)
                        If Not (Original_Möglichkeiten_akkord2.Length = 4) Then
                            Exit For
                        Else
                            Tonart_hinzufuegen = True
                            Exit For
                        End If
                    End If
                Next laufariabel
            End If

            ' Each tone still in the list costs 10000. Example: a triad sounded root, root, third,
            ' root leaves only the fifth and adds 10000. The message lists the remaining tone
            ' names separated by commas, drops the trailing comma and uses one prefix for a single
            ' tone and another for several.
            If Not (schon_alle_entfernt) Then
                Wert_Akkord2 = Wert_Akkord2 + (F_Ton_Fehlt * Möglichkeiten_akkord2.Length)
                If Fehler_Einspeisung Then
                    Fehler_Beschreibung = ""
                    For laufariabel = 0 To Möglichkeiten_akkord2.Length - 1
                        Fehler_Beschreibung = Fehler_Beschreibung & (md_skalen.Get_Nur_Ton_Name(Möglichkeiten_akkord2(laufariabel).TonNr, Möglichkeiten_akkord2(laufariabel).Vorzeichen) & ",").ToString
                    Next
                    Fehler_Beschreibung = Left(Fehler_Beschreibung, Len(Fehler_Beschreibung) - 1)
                    If Möglichkeiten_akkord2.Length = 1 Then
                        Fehler_Beschreibung = Übersetzen(481) & Fehler_Beschreibung
                    End If
                    If Möglichkeiten_akkord2.Length > 1 Then
                        Fehler_Beschreibung = Übersetzen(482) & Fehler_Beschreibung
                    End If
                    TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                    TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Fehler_Beschreibung)
                End If
            End If
        End If

        'Basston verdoppeln
        If Original_Möglichkeiten_akkord2.Length = 3 Or Tonart_hinzufuegen Then
            ' Bass doubling applies to triads and to the four-tone seventh chord whose fifth was
            ' just dropped. With no Basston, or in that seventh case, the expected bass tone must
            ' appear in at least two of the four voices, otherwise the chord costs 100.
            If Akkord2.Funktion.Basston = "" Or Tonart_hinzufuegen Then
                Dim basstonneuvorkommen As Integer
                basstonneuvorkommen = 0
                laufvariable = 0
                For laufvariable = 0 To Akkord2.Töne.Length - 1
                    If (basston_temp.TonNr = Akkord2.Töne(laufvariable).TonNr) And (basston_temp.Vorzeichen = Akkord2.Töne(laufvariable).Vorzeichen) Then
                        basstonneuvorkommen = basstonneuvorkommen + 1
                    End If
                Next laufvariable
                If basstonneuvorkommen < 2 Then
                    Wert_Akkord2 = Wert_Akkord2 + F_Basston_Verdoppeln
                    If Fehler_Einspeisung Then
                        TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                        TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(484))
                    End If
                End If
            Else
                ' Case with a Basston and no "p" or "g" in the function: Basston "5" also needs
                ' the bass tone twice. Basston "3" instead costs 100, with its own message, when
                ' that tone appears twice or more. Other Basston values are not checked. A
                ' function containing "p" or "g" needs the bass tone doubled whatever its Basston.
                If InStr(LCase(Akkord2.Funktion.Funktion), "p") = 0 And InStr(LCase(Akkord2.Funktion.Funktion), "g") = 0 Then
                    If Akkord2.Funktion.Basston = "5" Then
                        Dim basstonneuvorkommen As Integer
                        basstonneuvorkommen = 0
                        laufvariable = 0
                        For laufvariable = 0 To Akkord2.Töne.Length - 1
                            If (basston_temp.TonNr = Akkord2.Töne(laufvariable).TonNr) And (basston_temp.Vorzeichen = Akkord2.Töne(laufvariable).Vorzeichen) Then
                                basstonneuvorkommen = basstonneuvorkommen + 1
                            End If
                        Next laufvariable
                        If basstonneuvorkommen < 2 Then
                            Wert_Akkord2 = Wert_Akkord2 + F_Basston_Verdoppeln
                            If Fehler_Einspeisung Then
                                TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                                TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(484))
                            End If
                        End If
                    ElseIf Akkord2.Funktion.Basston = "3" Then
                        Dim basstonneuvorkommen As Integer
                        basstonneuvorkommen = 0
                        laufvariable = 0
                        ' Length - 2 leaves voice 3 out of the count, so a third doubled only by
                        ' voice 3 is not charged.
                        For laufvariable = 0 To Akkord2.Töne.Length - 2
                            If (basston_temp.TonNr = Akkord2.Töne(laufvariable).TonNr) And (basston_temp.Vorzeichen = Akkord2.Töne(laufvariable).Vorzeichen) Then
                                basstonneuvorkommen = basstonneuvorkommen + 1
                            End If
                        Next laufvariable
                        If basstonneuvorkommen >= 2 Then
                            Wert_Akkord2 = Wert_Akkord2 + F_Basston_Verdoppeln
                            If Fehler_Einspeisung Then
                                TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                                TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(485))
                            End If
                        End If
                    End If
                Else
                    Dim basstonneuvorkommen As Integer
                    basstonneuvorkommen = 0
                    laufvariable = 0
                    For laufvariable = 0 To Akkord2.Töne.Length - 1
                        If (basston_temp.TonNr = Akkord2.Töne(laufvariable).TonNr) And (basston_temp.Vorzeichen = Akkord2.Töne(laufvariable).Vorzeichen) Then
                            basstonneuvorkommen = basstonneuvorkommen + 1
                        End If
                    Next laufvariable
                    If basstonneuvorkommen < 2 Then
                        Wert_Akkord2 = Wert_Akkord2 + F_Basston_Verdoppeln
                        If Fehler_Einspeisung Then
                            TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                            TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(484))
                        End If
                    End If
                End If
            End If
        End If

        'Dominantseptime bzw. Grunddreiklänge auflösen
        If InStr(LCase(Akkord1.Funktion.Funktion), "d") > 0 And InStr(LCase(Akkord2.Funktion.Funktion), "t") > 0 And InStr(LCase(Akkord2.Funktion.Funktion), "p") = 0 And InStr(LCase(Akkord1.Funktion.Funktion), "p") = 0 _
            Or InStr(LCase(Akkord1.Funktion.Funktion), "(") > 0 And InStr(LCase(Akkord2.Funktion.Funktion), "(") = 0 _
            Or InStr(LCase(Akkord1.Funktion.Funktion), "dp") > 0 And InStr(LCase(Akkord2.Funktion.Funktion), "tp") > 0 _
            Or InStr(LCase(Akkord1.Funktion.Funktion), "dd") > 0 And InStr(LCase(Akkord2.Funktion.Funktion), "d") > 0 Then

            ' Resolution rules apply for four pairs of functions, because And binds before Or. The
            ' pairs are "d" to "t" with no "p" in either, a bracketed to an unbracketed function,
            ' "dp" to "tp", and "dd" to any function containing "d". Voices 0 to 2 are each
            ' checked against the same voice in the next chord, using the Besonderheit tags of
            ' Akkord1.
            For laufvariable = 0 To 2
                ' A Besonderheit-7 tone must step down one step number, or go from step 1 to step
                ' 7 one octave lower. The octave is not compared in the plain case, so step 4 to
                ' step 3 in another octave also passes. Any other move costs 30.
                If Akkord1.Töne(laufvariable).Besonderheit = 7 Then
                    If Akkord1.Töne(laufvariable).TonNr = Akkord2.Töne(laufvariable).TonNr + 1 Or (Akkord1.Töne(laufvariable).TonNr = 1 And (Akkord2.Töne(laufvariable).TonNr = 7 And Akkord2.Töne(laufvariable).Oktave = Akkord1.Töne(laufvariable).Oktave - 1)) Then
                    Else
                        Wert_Akkord2 = Wert_Akkord2 + F_Septime_Nicht_Abgeleitet
                        If Fehler_Einspeisung Then
                            TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                            TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(486))
                            If laufvariable = 0 Then
                                TonsatzControl.TaktNoten(3, Stelle, 1).Farbe = Brushes.Red
                            Else
                                TonsatzControl.TaktNoten(1, Stelle, laufvariable).Farbe = Brushes.Red
                            End If
                        End If
                    End If
                End If
                ' A Besonderheit-3 tone in voice 1 or 2 must step up one step number, or go from
                ' step 7 to step 1 one octave higher. The bass is exempt. Any other move costs 30.
                If Akkord1.Töne(laufvariable).Besonderheit = 3 And laufvariable > 0 Then
                    If Akkord1.Töne(laufvariable).TonNr = Akkord2.Töne(laufvariable).TonNr - 1 Or (Akkord1.Töne(laufvariable).TonNr = 7 And (Akkord2.Töne(laufvariable).TonNr = 1 And Akkord2.Töne(laufvariable).Oktave = Akkord1.Töne(laufvariable).Oktave + 1)) Then
                    Else
                        Wert_Akkord2 = Wert_Akkord2 + F_Terz_Nicht_Aufgeleitet
                        If Fehler_Einspeisung Then
                            TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                            TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(487))
                            If laufvariable = 0 Then
                                TonsatzControl.TaktNoten(3, Stelle, 1).Farbe = Brushes.Red
                            Else
                                TonsatzControl.TaktNoten(1, Stelle, laufvariable).Farbe = Brushes.Red
                            End If
                        End If
                    End If
                End If

                ' A Besonderheit-9 tone follows the same downward rule as the seventh, again at a
                ' cost of 30.
                If Akkord1.Töne(laufvariable).Besonderheit = 9 Then
                    If Akkord1.Töne(laufvariable).TonNr = Akkord2.Töne(laufvariable).TonNr + 1 Or (Akkord1.Töne(laufvariable).TonNr = 1 And (Akkord2.Töne(laufvariable).TonNr = 7 And Akkord2.Töne(laufvariable).Oktave = Akkord1.Töne(laufvariable).Oktave - 1)) Then
                    Else
                        Wert_Akkord2 = Wert_Akkord2 + F_None_Nicht_Abgeleitet
                        If Fehler_Einspeisung Then
                            TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                            TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(488))
                            If laufvariable = 0 Then
                                TonsatzControl.TaktNoten(3, Stelle, 1).Farbe = Brushes.Red
                            Else
                                TonsatzControl.TaktNoten(1, Stelle, laufvariable).Farbe = Brushes.Red
                            End If
                        End If
                    End If
                End If
            Next laufvariable
        End If

        'Vorhaltauflösung Beachten!
        Dim Zusatz_Bedeutung_regex As String
        ' Suspension rule. In each Akkord1 Zusatz entry containing "-", the number before its last
        ' character is the Besonderheit to resolve, and the Akkord2 entry at the same index gives
        ' the target. With "4-" followed by "3", every voice 0 to 2 holding a Besonderheit-4 tone
        ' must hold a Besonderheit-3 tone next, otherwise each such voice costs 500.
        If InStr(Zusätze_Zusammenfügen(Akkord1.Funktion.Zusatz), "-") > 0 Then
            Zusatz_Bedeutung_regex = ""
            For laufvariable = 0 To Akkord1.Funktion.Zusatz.Length - 1
                If InStr(Akkord1.Funktion.Zusatz(laufvariable), "-") > 0 Then
                    Dim Besonderheit_tu_erfuellen1 As Integer
                    Dim Besonderheit_tu_erfuellen2 As Integer
                    Besonderheit_tu_erfuellen1 = Val(Left(Akkord1.Funktion.Zusatz(laufvariable), Len(Akkord1.Funktion.Zusatz(laufvariable)) - 1))
                    Besonderheit_tu_erfuellen2 = Val(Akkord2.Funktion.Zusatz(laufvariable))
                    Dim laufvariable2 As Integer
                    For laufvariable2 = 0 To 2
                        If Akkord1.Töne(laufvariable2).Besonderheit = Besonderheit_tu_erfuellen1 Then
                            If Not (Akkord2.Töne(laufvariable2).Besonderheit = Besonderheit_tu_erfuellen2) Then
                                Wert_Akkord2 = Wert_Akkord2 + F_ligatur_Nicht_Eingehalten
                                If Fehler_Einspeisung Then
                                    TonsatzControl.ts_fehlerliste(Stelle).Fehler = True
                                    TonsatzControl.ts_fehlerliste(Stelle).Beschreibung.Add("exclamation.png|" & Übersetzen(489) & Besonderheit_tu_erfuellen1.ToString & "-" & Besonderheit_tu_erfuellen2.ToString & Übersetzen(490))
                                End If
                            End If
                        End If
                    Next laufvariable2

                End If
            Next laufvariable
        End If

        'Ermittlung ob Ton Liegen bleibt: Bonus


        l1 = 0
        l2 = 0
        ' Common-tone bonus: each pitch of voice 1, 2 or 3 in Akkord1 that reappears in a
        ' different voice, 1 or 2, of Akkord2 lowers the score by 25. Step, octave and accidental
        ' must all match. A voice holding its own note is not counted, because l1 = l2 is skipped.
        For l1 = 1 To 3
            l2 = 0
            For l2 = 1 To 2
                If Not (l1 = l2) Then
                    If Akkord1.Töne(l1).Belegt And Akkord2.Töne(l2).Belegt Then
                        If Akkord1.Töne(l1).TonNr = Akkord2.Töne(l2).TonNr And Akkord1.Töne(l1).Oktave = Akkord2.Töne(l2).Oktave And Akkord1.Töne(l1).Vorzeichen = Akkord2.Töne(l2).Vorzeichen Then
                            Wert_Akkord2 = Wert_Akkord2 + F_Ton_Bleibt_Liegen_Bonus
                        End If
                    End If
                End If
            Next l2
        Next l1


        'Überprüfen auf Parallelen

        l1 = 0
        laufvariable = 0
        ' Parallel check over ordered voice pairs. The signed interval from voice l1 to voice l2
        ' must be equal in both chords while voice l1 moves, and the set flags are read from
        ' Akkord1 only. Every parallel shows up in both orders, so a fifth adds 2 × 70 = 140 and
        ' an octave 2 × 50 = 100, and each is recorded and reported twice.
        If Stelle > 1 Then
            For l1 = 0 To 3
                For l2 = 0 To 3
                    If Not (l1 = l2) Then
                        If Akkord1.Töne(l1).Belegt And Akkord1.Töne(l2).Belegt Then
                            Dim Punkt1_Akkord1 As Integer
                            Dim Punkt2_Akkord1 As Integer
                            Dim Abstand_Akkord1 As Integer
                            Dim Punkt1_Akkord2 As Integer
                            Dim Punkt2_Akkord2 As Integer
                            Dim Abstand_Akkord2 As Integer
                            Punkt1_Akkord1 = md_h1.Get_MIDI_Tonhöhe(Akkord1.Töne(l1).Oktave, Akkord1.Töne(l1).TonNr, Akkord1.Töne(l1).Vorzeichen)
                            Punkt2_Akkord1 = md_h1.Get_MIDI_Tonhöhe(Akkord1.Töne(l2).Oktave, Akkord1.Töne(l2).TonNr, Akkord1.Töne(l2).Vorzeichen)
                            Abstand_Akkord1 = Punkt2_Akkord1 - Punkt1_Akkord1
                            Punkt1_Akkord2 = md_h1.Get_MIDI_Tonhöhe(Akkord2.Töne(l1).Oktave, Akkord2.Töne(l1).TonNr, Akkord2.Töne(l1).Vorzeichen)
                            Punkt2_Akkord2 = md_h1.Get_MIDI_Tonhöhe(Akkord2.Töne(l2).Oktave, Akkord2.Töne(l2).TonNr, Akkord2.Töne(l2).Vorzeichen)
                            Abstand_Akkord2 = Punkt2_Akkord2 - Punkt1_Akkord2

                            ' Example: pitches 48 and 55 moving to 50 and 57 keep 7 semitones
                            ' while voice l1 moves, which counts as a fifth. Two voices that both
                            ' hold their notes do not count.
                            If Abstand_Akkord1 = Abstand_Akkord2 And Not (md_h1.Get_MIDI_Tonhöhe(Akkord1.Töne(l1).Oktave, Akkord1.Töne(l1).TonNr, Akkord1.Töne(l1).Vorzeichen) = md_h1.Get_MIDI_Tonhöhe(Akkord2.Töne(l1).Oktave, Akkord2.Töne(l1).TonNr, Akkord2.Töne(l1).Vorzeichen)) Then
                                Abstand_Akkord1 = Math.Abs(Abstand_Akkord1)
                                If Parallelen_Save(Abstand_Akkord1).Verboten Then
                                    If Fehler_Einspeisung Then
                                        ' Grows the parallels array by one. Index 0 is the empty
                                        ' entry from the reset at the top of the call. Noten_Nr is
                                        ' the earlier position, and all four notes involved are
                                        ' colored.
                                        ReDim Preserve TonsatzControl.ts_parallelen(TonsatzControl.ts_parallelen.Length)
                                        TonsatzControl.ts_parallelen(TonsatzControl.ts_parallelen.Length - 1).Noten_Nr = Stelle - 1
                                        TonsatzControl.ts_parallelen(TonsatzControl.ts_parallelen.Length - 1).Parallele = Abstand_Akkord1
                                        TonsatzControl.ts_parallelen(TonsatzControl.ts_parallelen.Length - 1).Stimme1 = Get_TN_Stimme(l1)
                                        TonsatzControl.ts_parallelen(TonsatzControl.ts_parallelen.Length - 1).Takt1 = Get_TN_Takt(l1)
                                        TonsatzControl.ts_parallelen(TonsatzControl.ts_parallelen.Length - 1).Stimme2 = Get_TN_Stimme(l2)
                                        TonsatzControl.ts_parallelen(TonsatzControl.ts_parallelen.Length - 1).Takt2 = Get_TN_Takt(l2)
                                        TonsatzControl.TaktNoten(Get_TN_Takt(l2), Stelle, Get_TN_Stimme(l2)).Farbe = Brushes.Red
                                        TonsatzControl.TaktNoten(Get_TN_Takt(l1), Stelle, Get_TN_Stimme(l1)).Farbe = Brushes.Red
                                        TonsatzControl.TaktNoten(Get_TN_Takt(l2), Stelle - 1, Get_TN_Stimme(l2)).Farbe = Brushes.Red
                                        TonsatzControl.TaktNoten(Get_TN_Takt(l1), Stelle - 1, Get_TN_Stimme(l1)).Farbe = Brushes.Red
                                        TonsatzControl.ts_fehlerliste(Stelle - 1).Fehler = True
                                        TonsatzControl.ts_fehlerliste(Stelle - 1).Beschreibung.Add("exclamation.png|" & Übersetzen(472) & Get_Stimmen_Name(l1) & Übersetzen(491) & Get_Stimmen_Name(l2) & Übersetzen(492) & Parallelen_Save(Abstand_Akkord1).Bezeichnugn & ".")
                                    End If
                                    If Abstand_Akkord1 = 7 Then
                                        Wert_Akkord2 = Wert_Akkord2 + F_Quintparallele
                                    ElseIf Abstand_Akkord1 = 12 Then
                                        Wert_Akkord2 = Wert_Akkord2 + F_Oktavparallele
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next l2
            Next l1
        End If

        Return Wert_Akkord2
    End Function

    ''' <summary>
    ''' Grid slot of a voice: 1 for voices 0 and 1, 2 for voice 2, and 4 for voice 3 or any other
    ''' value. Together with Get_TN_Takt this inverts the copy made at the start of both entry
    ''' points.
    ''' </summary>
    Private Function Get_TN_Stimme(ByVal StimmNr As Integer) As Integer
        If StimmNr = 0 Then
            Return 1
        ElseIf StimmNr = 1 Then
            Return 1
        ElseIf StimmNr = 2 Then
            Return 2
        Else
            Return 4
        End If
    End Function

    ''' <summary>
    ''' Grid staff of a voice: 3 for the bass and 1 for every other value.
    ''' </summary>
    Private Function Get_TN_Takt(ByVal StimmNr As Integer) As Integer
        If StimmNr = 0 Then
            Return 3
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Translated voice name for messages. Values outside 0 to 3 give an empty string.
    ''' </summary>
    Private Function Get_Stimmen_Name(ByVal SimmNr As Integer) As String
        Dim Rückgabe As String = ""
        If SimmNr = 0 Then
            Rückgabe = Übersetzen(493)
        End If
        If SimmNr = 1 Then
            Rückgabe = Übersetzen(494)
        End If
        If SimmNr = 2 Then
            Rückgabe = Übersetzen(495)
        End If
        If SimmNr = 3 Then
            Rückgabe = Übersetzen(496)
        End If
        Return Rückgabe
    End Function

    ''' <summary>
    ''' Inclusive range test on pitch numbers from md_h1.Get_MIDI_Tonhöhe. Both bounds are computed
    ''' with accidental 0, while the tested note keeps its own accidental. All three pitches are
    ''' held in Byte variables.
    ''' </summary>
    Private Function Liegt_Ton_In_Stimme(ByVal Ton As md_harmonie.Ton_Info, ByVal Stimmlage As Stimmlagen_Info) As Boolean
        Dim Rückgabe_Bool As Boolean
        Rückgabe_Bool = False
        Dim StimmlagenMax As Byte
        Dim StimmlagenMin As Byte
        Dim TonSts As Byte
        StimmlagenMax = md_h1.Get_MIDI_Tonhöhe(Stimmlage.Oktave_Max, Stimmlage.TonNr_Max, 0)
        StimmlagenMin = md_h1.Get_MIDI_Tonhöhe(Stimmlage.Oktave_Min, Stimmlage.TonNr_Min, 0)
        TonSts = md_h1.Get_MIDI_Tonhöhe(Ton.Oktave, Ton.TonNr, Ton.Vorzeichen)
        If TonSts >= StimmlagenMin And TonSts <= StimmlagenMax Then
            Rückgabe_Bool = True
        End If
        Return Rückgabe_Bool
    End Function

    ''' <summary>
    ''' Maps a root, given as step number and accidental, to the key number that Funktions_Töne
    ''' receives. Fifteen pairs are listed: accidental 1 gives positive numbers and accidental 2
    ''' negative ones. Any other pair returns 0, the same as step 1 without accidental. Example:
    ''' step 5 with accidental 0 gives 1.
    ''' </summary>
    Private Function Get_Tonart_By_Grundton(ByVal GrundTon As md_harmonie.Ton_Info) As Integer
        Dim Rückgabe As Integer
        Rückgabe = Nothing

        If (GrundTon.TonNr = 1 And GrundTon.Vorzeichen = 0) Then
            Rückgabe = 0
        End If

        If (GrundTon.TonNr = 2 And GrundTon.Vorzeichen = 0) Then
            Rückgabe = 2
        End If

        If (GrundTon.TonNr = 3 And GrundTon.Vorzeichen = 0) Then
            Rückgabe = 4
        End If

        If (GrundTon.TonNr = 4 And GrundTon.Vorzeichen = 0) Then
            Rückgabe = -1
        End If

        If (GrundTon.TonNr = 5 And GrundTon.Vorzeichen = 0) Then
            Rückgabe = 1
        End If

        If (GrundTon.TonNr = 6 And GrundTon.Vorzeichen = 0) Then
            Rückgabe = 3
        End If

        If (GrundTon.TonNr = 7 And GrundTon.Vorzeichen = 0) Then
            Rückgabe = 5
        End If

        If (GrundTon.TonNr = 1 And GrundTon.Vorzeichen = 1) Then
            Rückgabe = 7
        End If

        If (GrundTon.TonNr = 4 And GrundTon.Vorzeichen = 1) Then
            Rückgabe = 6
        End If

        If (GrundTon.TonNr = 1 And GrundTon.Vorzeichen = 2) Then
            Rückgabe = -7
        End If

        If (GrundTon.TonNr = 2 And GrundTon.Vorzeichen = 2) Then
            Rückgabe = -5
        End If

        If (GrundTon.TonNr = 3 And GrundTon.Vorzeichen = 2) Then
            Rückgabe = -3
        End If

        If (GrundTon.TonNr = 5 And GrundTon.Vorzeichen = 2) Then
            Rückgabe = -6
        End If

        If (GrundTon.TonNr = 6 And GrundTon.Vorzeichen = 2) Then
            Rückgabe = -4
        End If

        If (GrundTon.TonNr = 7 And GrundTon.Vorzeichen = 2) Then
            Rückgabe = -2
        End If

        Return Rückgabe
    End Function

    ''' <summary>
    ''' Joins the trimmed entries with commas for substring tests and for Funktions_Töne. Example:
    ''' {" 7", "9 "} gives "7,9", and an empty array gives an empty string.
    ''' </summary>
    Private Function Zusätze_Zusammenfügen(ByVal Zusätze() As String) As String
        Dim Rückgabe As String
        Rückgabe = ""
        If Zusätze.Length > 0 Then
            Dim f1 As Integer

            For f1 = 0 To Zusätze.Length - 1
                Rückgabe = Rückgabe & Trim(Zusätze(f1)) & ","
            Next
            Rückgabe = Trim(Mid(Rückgabe, 1, Len(Rückgabe) - 1))
        End If
        Return Rückgabe
    End Function

    ''' <summary>
    ''' Picks the available tone that can sit closest at or below the limit note within the voice
    ''' range, and returns it in that octave. For each tone every octave of the range is tried and
    ''' the smallest non-negative distance is kept: a limit of 67 with candidate pitches 64 and 52
    ''' gives distance 3 in the higher octave. A tone with no place in range keeps distance 1000 and
    ''' octave 0.
    ''' </summary>
    Private Function ts_nächster_ton(ByVal Obere_Inklusive_Grenze As md_harmonie.Ton_Info, ByVal ts_stimmlage As Stimmlagen_Info, ByVal ts_verfügbare_töne() As md_harmonie.Ton_Info) As md_harmonie.Ton_Info

        Dim Rückgabe As New md_harmonie.Ton_Info
        Rückgabe = Nothing

        ' Both arrays are used from index 1, matching tone f2 - 1 of the input.
        Dim nähster_ton(0 To ts_verfügbare_töne.Length) As Integer
        Dim nähsteoktave(0 To ts_verfügbare_töne.Length) As Integer

        Dim StimmlagenMax As Byte
        Dim StimmlagenMin As Byte
        StimmlagenMax = md_h1.Get_MIDI_Tonhöhe(ts_stimmlage.Oktave_Max, ts_stimmlage.TonNr_Max, 0)
        StimmlagenMin = md_h1.Get_MIDI_Tonhöhe(ts_stimmlage.Oktave_Min, ts_stimmlage.TonNr_Min, 0)

        Dim grenze As Byte
        grenze = md_h1.Get_MIDI_Tonhöhe(Obere_Inklusive_Grenze.Oktave, Obere_Inklusive_Grenze.TonNr, Obere_Inklusive_Grenze.Vorzeichen)

        Dim f1 As Integer
        Dim f2 As Integer
        Dim Abstand As Integer

        f1 = 0

        For f1 = 1 To ts_verfügbare_töne.Length
            nähster_ton(f1) = 1000
        Next

        For f1 = ts_stimmlage.Oktave_Min To ts_stimmlage.Oktave_Max
            For f2 = 1 To ts_verfügbare_töne.Length
                If md_h1.Get_MIDI_Tonhöhe(f1, ts_verfügbare_töne(f2 - 1).TonNr, ts_verfügbare_töne(f2 - 1).Vorzeichen) >= StimmlagenMin And md_h1.Get_MIDI_Tonhöhe(f1, ts_verfügbare_töne(f2 - 1).TonNr, ts_verfügbare_töne(f2 - 1).Vorzeichen) <= StimmlagenMax Then
                    Abstand = Val(grenze) - Val(md_h1.Get_MIDI_Tonhöhe(f1, ts_verfügbare_töne(f2 - 1).TonNr, ts_verfügbare_töne(f2 - 1).Vorzeichen))
                    If Abstand >= 0 Then
                        If Abstand <= nähster_ton(f2) Then
                            nähster_ton(f2) = Abstand
                            nähsteoktave(f2) = f1
                        End If
                    End If
                End If
            Next f2
        Next f1

        ' The tone with the strictly smallest distance wins. With two tones a tie goes to the
        ' first. With three or four tones a tie for the minimum matches no branch and the default
        ' tone is returned, as it is for lists longer than four.
        If ts_verfügbare_töne.Length = 1 Then
            Rückgabe = ts_verfügbare_töne(0)
            Rückgabe.Oktave = nähsteoktave(1)
        ElseIf ts_verfügbare_töne.Length = 2 Then
            If nähster_ton(2) >= nähster_ton(1) Then
                Rückgabe = ts_verfügbare_töne(0)
                Rückgabe.Oktave = nähsteoktave(1)
            Else
                Rückgabe = ts_verfügbare_töne(1)
                Rückgabe.Oktave = nähsteoktave(2)
            End If
        ElseIf ts_verfügbare_töne.Length = 3 Then
            If nähster_ton(3) < nähster_ton(1) And nähster_ton(3) < nähster_ton(2) Then
                Rückgabe = ts_verfügbare_töne(2)
                Rückgabe.Oktave = nähsteoktave(3)
            ElseIf nähster_ton(1) < nähster_ton(3) And nähster_ton(1) < nähster_ton(2) Then
                Rückgabe = ts_verfügbare_töne(0)
                Rückgabe.Oktave = nähsteoktave(1)
            ElseIf nähster_ton(2) < nähster_ton(1) And nähster_ton(2) < nähster_ton(3) Then
                Rückgabe = ts_verfügbare_töne(1)
                Rückgabe.Oktave = nähsteoktave(2)
            End If
        ElseIf ts_verfügbare_töne.Length = 4 Then
            If nähster_ton(1) < nähster_ton(2) And nähster_ton(1) < nähster_ton(3) And nähster_ton(1) < nähster_ton(4) Then
                Rückgabe = ts_verfügbare_töne(0)
                Rückgabe.Oktave = nähsteoktave(1)
            ElseIf nähster_ton(2) < nähster_ton(1) And nähster_ton(2) < nähster_ton(3) And nähster_ton(2) < nähster_ton(4) Then
                Rückgabe = ts_verfügbare_töne(1)
                Rückgabe.Oktave = nähsteoktave(2)
            ElseIf nähster_ton(3) < nähster_ton(1) And nähster_ton(3) < nähster_ton(2) And nähster_ton(3) < nähster_ton(4) Then
                Rückgabe = ts_verfügbare_töne(2)
                Rückgabe.Oktave = nähsteoktave(3)
            ElseIf nähster_ton(4) < nähster_ton(1) And nähster_ton(4) < nähster_ton(3) And nähster_ton(4) < nähster_ton(2) Then
                Rückgabe = ts_verfügbare_töne(3)
                Rückgabe.Oktave = nähsteoktave(4)
            End If
        End If

        Return Rückgabe

    End Function

    ''' <summary>
    ''' Removes the first entry equal in step number and accidental by moving the last entry into
    ''' its place and shrinking the array by one, so order is not kept: removing element 1 from [a,
    ''' b, c, d] gives [a, d, c]. A list of one is never emptied; matching its last entry sets
    ''' Schon_Alle_Entfernt instead, which callers read as every tone sounded. No match, or a list
    ''' longer than five, leaves everything unchanged.
    ''' </summary>
    Private Sub Ton_Aus_Liste_Entfernen(ByRef Liste_Der_Töne() As md_harmonie.Ton_Info, ByVal Zu_Entfernender_Ton As md_harmonie.Ton_Info, ByRef Schon_Alle_Entfernt As Boolean)
        Dim laufvariable As Integer
        For laufvariable = 0 To Liste_Der_Töne.Length - 1
            If Liste_Der_Töne(laufvariable).TonNr = Zu_Entfernender_Ton.TonNr And Liste_Der_Töne(laufvariable).Vorzeichen = Zu_Entfernender_Ton.Vorzeichen Then
                If Liste_Der_Töne.Length = 1 Then
                    Schon_Alle_Entfernt = True
                    Exit For
                ElseIf Liste_Der_Töne.Length = 2 Then
                    If laufvariable = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(1)
                    End If
                    ReDim Preserve Liste_Der_Töne(0)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 3 Then
                    If laufvariable = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(2)
                    ElseIf laufvariable = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(2)
                    End If
                    ReDim Preserve Liste_Der_Töne(1)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 4 Then
                    If laufvariable = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(3)
                    ElseIf laufvariable = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(3)
                    ElseIf laufvariable = 2 Then
                        Liste_Der_Töne(2) = Liste_Der_Töne(3)
                    End If
                    ReDim Preserve Liste_Der_Töne(2)
                    Exit For
                ElseIf Liste_Der_Töne.Length = 5 Then
                    If laufvariable = 0 Then
                        Liste_Der_Töne(0) = Liste_Der_Töne(4)
                    ElseIf laufvariable = 1 Then
                        Liste_Der_Töne(1) = Liste_Der_Töne(4)
                    ElseIf laufvariable = 2 Then
                        Liste_Der_Töne(2) = Liste_Der_Töne(4)
                    ElseIf laufvariable = 3 Then
                        Liste_Der_Töne(3) = Liste_Der_Töne(4)
                    End If
                    ReDim Preserve Liste_Der_Töne(3)
                    Exit For
                End If
            End If
        Next laufvariable
    End Sub

    ''' <summary>
    ''' Returns ts_ton in the octave of the voice range that puts it nearest the reference pitch.
    ''' The reference is the previous tone, or the middle of the range when the previous tone's step
    ''' number is 0 or Letzte_Note is set. Distances are compared strictly, so on a tie the lower
    ''' octave wins. If no octave fits the range, octave 0 is returned. Besonderheit is carried
    ''' over.
    ''' </summary>
    Private Function ts_get_näheste_note(ByVal ts_stimmlage As Stimmlagen_Info, ByVal ts_ton As md_harmonie.Ton_Info, ByVal ts_letzter_ton As md_harmonie.Ton_Info, ByVal Letzte_Note As Boolean) As md_harmonie.Ton_Info
        Dim Rückgabe As New md_harmonie.Ton_Info
        Rückgabe = Nothing

        Dim i As Integer
        Dim nähsteOktave As Integer 'Nähste Oktave
        Dim nähsteTonhöhe As Integer 'Differenz zwischen der nähsten Note und dem Sollwert
        Dim Abstand As Integer

        Dim StimmenMax As Byte
        Dim StimmenMin As Byte
        StimmenMax = md_h1.Get_MIDI_Tonhöhe(ts_stimmlage.Oktave_Max, ts_stimmlage.TonNr_Max, 0)
        StimmenMin = md_h1.Get_MIDI_Tonhöhe(ts_stimmlage.Oktave_Min, ts_stimmlage.TonNr_Min, 0)

        Dim Mittellage As Byte
        ' Midpoint with integer division: bounds 40 and 53 give 40 + 13 \ 2 = 46.
        Mittellage = StimmenMin + ((StimmenMax - StimmenMin) \ 2)

        Dim letztenote As Byte

        ' An unfilled table entry has step number 0, and this comparison catches that case.
        If ts_letzter_ton.TonNr = Nothing Then
            letztenote = Mittellage
        Else
            If Letzte_Note Then
                letztenote = Mittellage
            Else
                letztenote = md_h1.Get_MIDI_Tonhöhe(ts_letzter_ton.Oktave, ts_letzter_ton.TonNr, ts_letzter_ton.Vorzeichen)
            End If
        End If

        nähsteTonhöhe = 1000
        nähsteOktave = 0

        For i = ts_stimmlage.Oktave_Min To ts_stimmlage.Oktave_Max
            If md_h1.Get_MIDI_Tonhöhe(i, ts_ton.TonNr, ts_ton.Vorzeichen) >= StimmenMin And md_h1.Get_MIDI_Tonhöhe(i, ts_ton.TonNr, ts_ton.Vorzeichen) <= StimmenMax Then
                Abstand = Val(md_h1.Get_MIDI_Tonhöhe(i, ts_ton.TonNr, ts_ton.Vorzeichen)) - Val(letztenote)
                Dim AbstandByte As Byte = Math.Abs(Abstand)
                If AbstandByte < nähsteTonhöhe Then
                    nähsteTonhöhe = AbstandByte
                    nähsteOktave = i
                End If
            End If
        Next

        Rückgabe.Oktave = nähsteOktave
        Rückgabe.TonNr = ts_ton.TonNr
        Rückgabe.Vorzeichen = ts_ton.Vorzeichen
        Rückgabe.Besonderheit = ts_ton.Besonderheit
        Return Rückgabe
    End Function

    ''' <summary>
    ''' Returns the first tone whose Besonderheit equals ts_besonderheit; callers use it for the
    ''' root (1) and for the tone a Basston selects. With no match the result is a default Ton_Info
    ''' with step number 0.
    ''' </summary>
    Public Function ts_get_ton_from_töne(ByVal ts_besonderheit As Integer, ByVal ts_töne() As md_harmonie.Ton_Info) As md_harmonie.Ton_Info
        Dim Rückgabe As md_harmonie.Ton_Info
        Rückgabe = Nothing
        Dim f1 As Integer
        For f1 = 0 To ts_töne.Length - 1
            If ts_töne(f1).Besonderheit = ts_besonderheit Then
                Rückgabe = ts_töne(f1)
                Exit For
            End If
        Next
        Return Rückgabe
    End Function

    ''' <summary>
    ''' Removes the control created by ts_laden from the form, disposes it and clears the reference,
    ''' so the next ts_laden starts with a new control.
    ''' </summary>
    Public Sub ts_zurücksetzen()
        frm_main.Controls.Remove(TonsatzControl)
        If TonsatzControl IsNot Nothing Then TonsatzControl.Dispose()
        TonsatzControl = Nothing
    End Sub

    ''' <summary>
    ''' True when some entry matches Ton in step number and accidental. Octave is ignored, so a
    ''' chord tone in any octave counts.
    ''' </summary>
    Private Function Ist_Ton_Enthalten(ByVal Ton_Möglichkeiten() As md_harmonie.Ton_Info, ByVal Ton As md_harmonie.Ton_Info) As Boolean
        Dim laufvariable As Integer
        Dim Rückgabe_Bool As Boolean
        Rückgabe_Bool = False
        For laufvariable = 0 To Ton_Möglichkeiten.Length - 1
            If Ton.Vorzeichen = Ton_Möglichkeiten(laufvariable).Vorzeichen And Ton.TonNr = Ton_Möglichkeiten(laufvariable).TonNr Then
                Rückgabe_Bool = True
                Exit For
            End If
        Next laufvariable
        Return Rückgabe_Bool
    End Function
End Module
