' Runs an interval ear-training exercise. Int_Vorbereiten lays out one label and drop-down per
' task, fills the summary grid and draws random tone pairs into Intervalle. Starten hands control
' to Timer1, which counts the pause down once per second and, at zero, moves to the next task and
' starts Timer2. Timer2 walks Aktuelle_Vorspielung through the MIDI note steps of that task in the
' pattern chosen by Spielmodus, then refills the countdown and restarts Timer1. Stoppen halts both
' timers, silences sounding tones and calls Überprüfen, which grades the tasks played so far.
Imports Toub.Sound.Midi
Module md_intervalle

	Structure Intervall_Info
		' nur Werte, keine Referenzen -> kann eine structure sein (oberer Teil wird dann z.B. nicht an das substructure weitergereicht)
		Public Intervall As Integer				' Bezeichnung des Intervalles als Anzahl Halbtonschritte (unabhängig von Position in Intervallis-Liste)
		''' <summary>
		''' 1-based, because j in Int_Vorbereiten runs from 1 to Auswahl.Count; Überprüfen compares
		''' it with the drop-down's SelectedIndex + 1, which works because the items are added in
		''' Auswahl order.
		''' </summary>
		Public Intervall_ID As Integer			' Position des Intervalles in Intervallis-Liste (über ComboBoX)
		Public MIDI_Erster_Ton As Byte			' MIDI-Ton-Specifikation des tieferen Intervalltones
		Public MIDI_Zweiter_Ton As Byte			' MIDI-Ton-Specifikation des höheren Intervalltones
	End Structure

	'Globale Variablen und Ressourcen für die Intervallieübung
	Dim lbl_anzeige() As Label
	Dim cbo_anzeige() As ComboBox
	''' <summary>
	''' Velocity sent with every note-on and note-off; 127 is the top of the MIDI velocity range.
	''' </summary>
	Dim Lautstärke As Byte = 127
	''' <summary>
	''' Timer2 intervals in milliseconds; each play pattern switches between them to set how long
	''' the notes it has just started keep sounding.
	''' </summary>
	Dim Abstand1 As Integer = 1000
	Dim Abstand2 As Integer = 2000
	''' <summary>
	''' 1-based number of the task being played: 0 until the first countdown runs out, Anzahl once
	''' the last task has started. It is also the upper bound of the tasks Überprüfen grades.
	''' </summary>
	Dim Aktuelles_Intervall As Integer
	Dim Intervalle() As Intervall_Info
	''' <summary>
	''' Seconds left before the next task plays; Timer1 counts it down and Timer2 sets it to Pause +
	''' 1 after each playback.
	''' </summary>
	Dim Verbleibende_Zeit As Integer

	''' <summary>
	''' Runs from 0 up to at most 3 and each pattern ends by setting it back to 0, so a non-zero
	''' value means some tone of the current task is sounding.
	''' </summary>
	Dim Aktuelle_Vorspielung As Integer			'Der Stepzähler, wird vom Timer, der das Vorspielen überwacht benötigt
	''' <summary>
	''' Timer1 drives the one-second countdown and Timer2 the note steps; each stops itself before
	''' starting the other, so during an exercise only one runs at a time.
	''' </summary>
	Private WithEvents Timer1 As New System.Windows.Forms.Timer
	Private WithEvents Timer2 As New System.Windows.Forms.Timer

	Public Sub Stoppen()
		'Pause starten 
		If Timer1.Enabled = True Or Timer2.Enabled = True Then
			' Answering No leaves the timers running and only re-enables the check button.
			If MsgBox(Übersetzen(248), vbYesNo + vbInformation, Übersetzen(94)) = vbNo Then
				frm_main.btn_überprüfen.Enabled = True
				Exit Sub
			End If
		End If

		' Tones of an interval that is still being played are switched off.
		If Timer2.Enabled And Aktuelle_Vorspielung <> 0 Then
			MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
			MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
		End If

		Timer1.Stop()
		Timer2.Stop()
		Timer1.Enabled = False
		Timer2.Enabled = False

		' Also reached when nothing has been played yet; with Aktuelles_Intervall at 0 the grading
		' loop does nothing and no statistics appear.
		Call Überprüfen()
	End Sub


	Public Sub Überprüfen()
		'Das richtige mal reinschreiben :)

		frm_main.mnu_main.Enabled = True

		Dim IntervallKorr As Boolean
		Dim Aufgabe As Integer
		Dim Punkte As Integer = 0
		Dim NichtKorrigiert As Integer = 0
		Dim Falsch() As Label
		Dim Erreichtes_Ergebnis As Integer

		' Überprüfen, welche richtig und welche falsch sind
		' =================================================

		If frm_main.var_Intervalle.Art = 0 Then
			' Art 0 selects the reduced name table in Get_Intevall_Name, any other value the full
			' one.
			IntervallKorr = False
		Else
			IntervallKorr = True
		End If

		' Sized to Aktuelles_Intervall so a slot exists for every graded task; only wrong tasks
		' get a label in it.
		ReDim Falsch(Aktuelles_Intervall)
		' Prüfung, ob was falsch ist und korrigieren
		For Aufgabe = 1 To Aktuelles_Intervall
			' SelectedIndex is -1 when nothing was chosen, giving 0, which never matches an
			' Intervall_ID of 1 or more, so an unanswered task counts as wrong.
			If cbo_anzeige(Aufgabe).SelectedIndex + 1 = Intervalle(Aufgabe).Intervall_ID Then
				lbl_anzeige(Aufgabe).BackColor = Color.LightGreen
				Punkte += 1
			Else
				lbl_anzeige(Aufgabe).BackColor = Color.OrangeRed

				' Richtiges Intervall anzeigen
				' ============================

				Falsch(Aufgabe) = New Label
				Falsch(Aufgabe).AutoSize = False
				Falsch(Aufgabe).TextAlign = ContentAlignment.MiddleCenter
				Falsch(Aufgabe).Font = New Font("Microsoft Sans Serif", 8)
				Falsch(Aufgabe).Width = lbl_anzeige(Aufgabe).Width - 2
				Falsch(Aufgabe).BackColor = Color.OrangeRed
				' The overlay sits 1 px inside the task label, starting just below the drop-down
				' and filling the rest of the label. With a label at Y 10, height 58 and a
				' drop-down at Y 30, height 21: top = 30 + 21 + 1 = 52, height = 58 + 10 - 52 - 2
				' = 14.
				Falsch(Aufgabe).Location = New Point(lbl_anzeige(Aufgabe).Location.X + 1, cbo_anzeige(Aufgabe).Location.Y + cbo_anzeige(Aufgabe).Height + 1)
				Falsch(Aufgabe).Height = lbl_anzeige(Aufgabe).Height + lbl_anzeige(Aufgabe).Location.Y - Falsch(Aufgabe).Location.Y - 2
				Falsch(Aufgabe).Text = Get_Intevall_Name(Intervalle(Aufgabe).Intervall, IntervallKorr)
				Falsch(Aufgabe).ForeColor = Color.Black

				frm_main.pnl_int_eingabe.Controls.Add(Falsch(Aufgabe))

				' Added after the task controls, so it must be raised above the label it covers.
				Falsch(Aufgabe).BringToFront()

				NichtKorrigiert += 1

			End If
		Next

		' Statistics appear only when every task was graded; stopping before the last task has
		' played leaves the colours but shows no dialog.
		If NichtKorrigiert + Punkte = frm_main.var_Intervalle.Anzahl Then
			frm_einzelstatistik.Aufgabentyp = 0

			frm_einzelstatistik.Gesamtpunkte = NichtKorrigiert + Punkte
			frm_einzelstatistik.Erreichte_Punkte = Punkte
			' Rounded by CInt, e.g. 6 of 8 gives 75 and the second tier; 2 of 3 gives 66.67,
			' rounded to 67, the third tier.
			Erreichtes_Ergebnis = CInt(100 / frm_main.var_Intervalle.Anzahl * Punkte)
			If Erreichtes_Ergebnis = 100 Then
				frm_einzelstatistik.lbl_1.Text = Übersetzen(412)
				frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-cool.png")
			ElseIf Erreichtes_Ergebnis >= 75 Then
				frm_einzelstatistik.lbl_1.Text = Übersetzen(413)
				frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley.png")
			ElseIf Erreichtes_Ergebnis >= 50 Then
				frm_einzelstatistik.lbl_1.Text = Übersetzen(414)
				frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-neutral.png")
			Else
				frm_einzelstatistik.lbl_1.Text = Übersetzen(415)
				frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images.Item("smiley-sad.png")
			End If

			frm_einzelstatistik.ShowDialog()
		End If
	End Sub

	''' <summary>
	''' Rebuilds the exercise from frm_main.var_Intervalle: task controls, summary grid, countdown
	''' and a fresh set of random tasks. It has to run before Starten, because the timer handlers
	''' and Überprüfen index the arrays allocated here.
	''' </summary>
	Public Sub Int_Vorbereiten()
		Dim IntervallKorr As Boolean
		Dim Anzahl_Aufgaben As Integer, i As Integer, j As Integer, zeilen_zaehler As Integer, spalten_zaehler As Integer
		Dim intervallstr_list As String = ""
		' Deklarieren der notwendigen Grafikobjekte

		' Grafikobjekte können erst erstellt werden, wenn die Anzahl der Intervalle bekannt ist
		' Also grafikobjecte deklarieren, initialisieren und dann einfügen! (Ansonsten Problem mit Keyword NEW)


		' Hier wird deklariert
		'---------------------

		' Welches Intervall muss gespielt werden?
		If frm_main.var_Intervalle.Art = 0 Then
			' Drop-downs, grid list and correction overlays all use this flag, so their interval
			' names match.
			IntervallKorr = False
		Else
			IntervallKorr = True
		End If

		Anzahl_Aufgaben = frm_main.var_Intervalle.Anzahl
		' Löschen eventuell vorhandener Grafikobjekte
		Controls_Freigeben(frm_main.pnl_int_eingabe)
		frm_main.pnl_int_eingabe.Controls.Clear()
		frm_main.grd_int_anzeige.Rows.Clear()

		' An upper bound of Anzahl gives slots 1 to Anzahl; slot 0 stays unused.
		ReDim lbl_anzeige(Anzahl_Aufgaben)
		ReDim cbo_anzeige(Anzahl_Aufgaben)

		zeilen_zaehler = 0
		' Starting at -1 puts the first task in column 0; after column 3 the counter wraps to the
		' next row, giving four tasks per row.
		spalten_zaehler = -1

		For i = 1 To Anzahl_Aufgaben
			spalten_zaehler = spalten_zaehler + 1
			If spalten_zaehler = 4 Then
				spalten_zaehler = 0
				zeilen_zaehler = zeilen_zaehler + 1
			End If

			lbl_anzeige(i) = New Label
			cbo_anzeige(i) = New ComboBox

			' Aussehen der gerade erstellten Grafikobjekte
			'---------------------------------------------

			' Das Label
			lbl_anzeige(i).Width = 184
			lbl_anzeige(i).Height = 58
			lbl_anzeige(i).BackColor = Color.WhiteSmoke			 ' Vom Setzen des zweiten Intervalles an nicht mehr verändern!
			lbl_anzeige(i).ForeColor = Color.Black
			lbl_anzeige(i).TextAlign = ContentAlignment.TopCenter
			lbl_anzeige(i).Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
			' Columns are 190 px apart and rows 70 px, e.g. task 6 lands in column 1, row 1 at
			' (199, 80).
			lbl_anzeige(i).Location = New Point(9 + (spalten_zaehler * 190), 10 + (zeilen_zaehler * 70))
			lbl_anzeige(i).Text = Übersetzen(416) & " " & i.ToString
			lbl_anzeige(i).BorderStyle = BorderStyle.FixedSingle


			' Die ComboBox
			cbo_anzeige(i).Width = 176
			cbo_anzeige(i).Height = 21
			' Placed 20 px down inside its label, below the top-centred caption.
			cbo_anzeige(i).Location = New Point(lbl_anzeige(i).Left + 4, lbl_anzeige(i).Top + 20)
			cbo_anzeige(i).DropDownStyle = ComboBoxStyle.DropDownList


			' Anzeigen, nachdem alles fertig geformatet wurde
			'------------------------------------------------
			frm_main.pnl_int_eingabe.Controls.Add(lbl_anzeige(i))
			frm_main.pnl_int_eingabe.Controls.Add(cbo_anzeige(i))

			' Die ComboBox muss vor dem Label liegen
			cbo_anzeige(i).BringToFront()

		Next


		' zeilen_zaehler now holds the last row index, so height = top margin + rows above + one
		' label + bottom margin; 10 tasks (rows 0 to 2) give 10 + 140 + 58 + 10 = 218.
		frm_main.pnl_int_eingabe.Height = 10 + (zeilen_zaehler * 70) + 58 + 10

		' Combo_Box mit Intervallnamen füllen
		'------------------------------------
		' Grid mit Intervallliste aktualisieren

		For j = 1 To frm_main.var_Intervalle.Auswahl.Count
			intervallstr_list = intervallstr_list + Get_Intevall_Name(frm_main.var_Intervalle.Auswahl.Item(j), IntervallKorr) + ", "

			For i = 1 To Anzahl_Aufgaben
				cbo_anzeige(i).Items.Add(Get_Intevall_Name(frm_main.var_Intervalle.Auswahl.Item(j), IntervallKorr))
			Next
		Next

		' Cuts the trailing ", " left by the last loop pass.
		intervallstr_list = Mid(intervallstr_list, 1, Len(intervallstr_list) - 2)


		' Each summary row holds caption, value, caption, value.
		Dim str_arr(3) As String

		str_arr(0) = Übersetzen(71)
		str_arr(1) = frm_main.var_Intervalle.Anzahl.ToString & " " & Übersetzen(577)
		str_arr(2) = Übersetzen(42)
		str_arr(3) = frm_main.var_Intervalle.Pause.ToString & " " & Übersetzen(314)

		frm_main.grd_int_anzeige.Rows.Add(str_arr)


		str_arr(0) = Übersetzen(417) & ":"
		str_arr(1) = intervallstr_list
		' Cell 3 of this row (row 1) stays empty here; Timer1_Tick writes the current task number
		' into it.
		str_arr(2) = Übersetzen(418)
		str_arr(3) = ""

		frm_main.grd_int_anzeige.Rows.Add(str_arr)

		str_arr(0) = Übersetzen(419)
		If IntervallKorr Then
			str_arr(1) = Übersetzen(108)
		Else
			str_arr(1) = Übersetzen(107)
		End If

		str_arr(2) = ""
		str_arr(3) = ""

		frm_main.grd_int_anzeige.Rows.Add(str_arr)

		str_arr(0) = Übersetzen(109)
		' -1, 0 and 1 are the same downward, mixed and upward codes used when drawing the tones
		' below.
		If frm_main.var_Intervalle.Richtung = -1 Then
			str_arr(1) = Übersetzen(111)
		End If

		If frm_main.var_Intervalle.Richtung = 0 Then
			str_arr(1) = Übersetzen(112)
		End If

		If frm_main.var_Intervalle.Richtung = 1 Then
			str_arr(1) = Übersetzen(110)
		End If

		str_arr(2) = Übersetzen(247)
		' This cell (row 3, cell 3) is the countdown display that Timer1_Tick overwrites every
		' second.
		str_arr(3) = frm_main.var_Intervalle.Pause.ToString & " " & Übersetzen(314)
		frm_main.grd_int_anzeige.Rows.Add(str_arr)


		' Tooltip für Zelle -> alle Intervallis sichtbar
		frm_main.grd_int_anzeige.Rows(1).Cells(1).ToolTipText = frm_main.grd_int_anzeige.Rows(1).Cells(1).Value

		'Verbleibende Zeit zurücksetzen
		frm_main.bar_int_verbleibende_zeit.Maximum = frm_main.var_Intervalle.Pause
		' The bar starts full; Timer1_Tick steps it down and Timer2_Tick refills it after each
		' playback.
		frm_main.bar_int_verbleibende_zeit.Value = frm_main.bar_int_verbleibende_zeit.Maximum

		frm_main.btn_starten.Enabled = True
		frm_main.btn_überprüfen.Enabled = False

		' Both counters start at 0, so the first countdown leads to task 1 and Timer2 begins with
		' its first step.
		Aktuelles_Intervall = 0
		Aktuelle_Vorspielung = 0
		ReDim Intervalle(frm_main.var_Intervalle.Anzahl)

		Verbleibende_Zeit = frm_main.var_Intervalle.Pause
		' Both timers end up stopped with their intervals set; nothing plays until Starten starts
		' Timer1.
		Timer1.Interval = 1000
		Timer1.Enabled = True
		Timer1.Stop()
		Timer2.Interval = Abstand1
		Timer2.Enabled = True
		Timer2.Stop()

		Randomize()
		Dim Zufallsgenerator As New Random

		'Zufallsintervalle auswählen
		'---------------------------
		For i = 1 To frm_main.var_Intervalle.Anzahl
			' Den einzelnen Intervallen zufällige Werte zuweisen
			j = Zufallsgenerator.Next(1, frm_main.var_Intervalle.Auswahl.Count + 1)
			' Clears the structure so no values from an earlier run remain.
			Intervalle(i) = Nothing
			Intervalle(i).Intervall = frm_main.var_Intervalle.Auswahl.Item(j)
			Intervalle(i).Intervall_ID = j

			'Aufwärtsintervall
			'-----------------
			If frm_main.var_Intervalle.Richtung = 1 Then
				' The first tone is drawn so the second stays in range: with lowest 48, highest 72
				' and an interval of 7, the first tone is 48 to 65 and the second 55 to 72.
				Intervalle(i).MIDI_Erster_Ton = Zufallsgenerator.Next(frm_main.var_Intervalle.midi_tiefster_ton, frm_main.var_Intervalle.midi_höchster_ton - Intervalle(i).Intervall + 1)
				Intervalle(i).MIDI_Zweiter_Ton = Intervalle(i).MIDI_Erster_Ton + Intervalle(i).Intervall
			ElseIf frm_main.var_Intervalle.Richtung = -1 Then
				'Abwärtsintervall
				'----------------
				Intervalle(i).MIDI_Erster_Ton = Zufallsgenerator.Next(frm_main.var_Intervalle.midi_tiefster_ton + Intervalle(i).Intervall, frm_main.var_Intervalle.midi_höchster_ton + 1)
				Intervalle(i).MIDI_Zweiter_Ton = Intervalle(i).MIDI_Erster_Ton - Intervalle(i).Intervall
			ElseIf frm_main.var_Intervalle.Richtung = 0 Then
				'gemischte Intervalle
				'----------------
				Dim entscheidung As Integer
				' Values 0 to 49 out of 0 to 99 give an even split between upward and downward.
				entscheidung = Zufallsgenerator.Next(0, 100)
				If entscheidung < 50 Then
					'Aufwärtsintervall
					Intervalle(i).MIDI_Erster_Ton = Zufallsgenerator.Next(frm_main.var_Intervalle.midi_tiefster_ton, frm_main.var_Intervalle.midi_höchster_ton - Intervalle(i).Intervall + 1)
					Intervalle(i).MIDI_Zweiter_Ton = Intervalle(i).MIDI_Erster_Ton + Intervalle(i).Intervall
				Else
					'Abwärtsintervall
					Intervalle(i).MIDI_Erster_Ton = Zufallsgenerator.Next(frm_main.var_Intervalle.midi_tiefster_ton + Intervalle(i).Intervall, frm_main.var_Intervalle.midi_höchster_ton + 1)
					Intervalle(i).MIDI_Zweiter_Ton = Intervalle(i).MIDI_Erster_Ton - Intervalle(i).Intervall
				End If

			End If
		Next
	End Sub

	''' <summary>
	''' The countdown starts at Pause, so the first task plays after Pause seconds; the menu stays
	''' disabled until Überprüfen re-enables it.
	''' </summary>
	Public Sub Starten()
		Timer1.Start()
		frm_main.mnu_main.Enabled = False
	End Sub

	''' <summary>
	''' Maps a semitone count to a translated name. With Alle_Intervalle True it covers 0 to 16;
	''' with False only 0, 2, 4, 5, 6, 7, 9, 10, 12, 14 and 16 have names. Any other number yields
	''' an empty string.
	''' </summary>
	Private Function Get_Intevall_Name(ByVal IntervallNr As Integer, Optional ByVal Alle_Intervalle As Boolean = True) As Object
		Dim Intervall As String = ""

		If Alle_Intervalle = True Then
			If IntervallNr = 0 Then Intervall = Übersetzen(369)	 'Prim
			If IntervallNr = 1 Then Intervall = Übersetzen(373)	  'Kleine Sekunde
			If IntervallNr = 2 Then Intervall = Übersetzen(374)  	 'Große Sekunde
			If IntervallNr = 3 Then Intervall = Übersetzen(377)	 'Kleine Terz
			If IntervallNr = 4 Then Intervall = Übersetzen(378)	 'Große Terz
			If IntervallNr = 5 Then Intervall = Übersetzen(381)	' Quarte
			If IntervallNr = 6 Then Intervall = Übersetzen(119)	  'Tritonus
			If IntervallNr = 7 Then Intervall = Übersetzen(384)	 'Quinte
			If IntervallNr = 8 Then Intervall = Übersetzen(387)	 'Kleine Sexte
			If IntervallNr = 9 Then Intervall = Übersetzen(388)	 'Große Sexte
			If IntervallNr = 10 Then Intervall = Übersetzen(391)	 'Kleine Septime
			If IntervallNr = 11 Then Intervall = Übersetzen(392)	 'Große Septime
			If IntervallNr = 12 Then Intervall = Übersetzen(395)	 'Oktave
			If IntervallNr = 13 Then Intervall = Übersetzen(398)	 'Kleine None
			If IntervallNr = 14 Then Intervall = Übersetzen(399)	 'Grosse None
			If IntervallNr = 15 Then Intervall = Übersetzen(402)	 'Kleine Dezime
			If IntervallNr = 16 Then Intervall = Übersetzen(403)	 'Grosse Dezime

		Else
			If IntervallNr = 0 Then Intervall = Übersetzen(349)
			If IntervallNr = 2 Then Intervall = Übersetzen(350)
			If IntervallNr = 4 Then Intervall = Übersetzen(351)
			If IntervallNr = 5 Then Intervall = Übersetzen(352)
			If IntervallNr = 6 Then Intervall = Übersetzen(119)
			If IntervallNr = 7 Then Intervall = Übersetzen(353)
			If IntervallNr = 9 Then Intervall = Übersetzen(354)
			If IntervallNr = 10 Then Intervall = Übersetzen(355)
			If IntervallNr = 12 Then Intervall = Übersetzen(356)
			If IntervallNr = 14 Then Intervall = Übersetzen(357)
			If IntervallNr = 16 Then Intervall = Übersetzen(358)

		End If
		Return Intervall
	End Function

	''' <summary>
	''' Runs once per second while the countdown is active. At zero it starts the next task's
	''' playback by handing over to Timer2.
	''' </summary>
	Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		Dim i As Integer

		' True on the first tick after the last task's playback, because Timer2 restarts Timer1 at
		' the end of every pattern; both timers stop for good, but the rest of this tick still
		' updates the display.
		If Aktuelles_Intervall = frm_main.var_Intervalle.Anzahl Then
			Timer1.Stop()
			Timer2.Stop()
			Timer1.Enabled = False
			Timer2.Enabled = False

		End If

		' Verbleibende Zeit herunterzählen und den Laufbalken nachführen
		Verbleibende_Zeit = Verbleibende_Zeit - 1
		frm_main.grd_int_anzeige.Rows(3).Cells(3).Value = Verbleibende_Zeit.ToString & " " & Übersetzen(314)
		' After a playback the countdown starts at Pause + 1, so the first tick brings it to Pause
		' and leaves the bar full; each later tick steps it down.
		If Verbleibende_Zeit < frm_main.var_Intervalle.Pause Then
			frm_main.bar_int_verbleibende_zeit.PerformStep()
		End If
		frm_main.bar_int_verbleibende_zeit.Refresh()

		' At zero the next task begins: all labels go back to the neutral colour, the current one
		' turns blue, and Timer1 hands over to Timer2.
		If Verbleibende_Zeit = 0 Then
			Aktuelles_Intervall = Aktuelles_Intervall + 1
			For i = 1 To frm_main.var_Intervalle.Anzahl
				lbl_anzeige(i).BackColor = Color.WhiteSmoke
			Next

			lbl_anzeige(Aktuelles_Intervall).BackColor = Color.LightBlue

			frm_main.grd_int_anzeige.Rows(1).Cells(3).Value = Übersetzen(416) & Aktuelles_Intervall.ToString
			Aktuelle_Vorspielung = 0
			' Reset needed because every pattern ends with the interval at Abstand2; playback
			' therefore begins Abstand1 after the handover.
			Timer2.Interval = Abstand1
			Timer2.Start()
			Timer1.Stop()
		End If

	End Sub

	''' <summary>
	''' Each tick performs one step of the current task's playback. Tones started in a step sound
	''' until the next tick, so the interval set in that step is their length. The last step of
	''' every mode switches the tones off, sets Aktuelle_Vorspielung back to 0, refills the
	''' countdown and hands back to Timer1.
	''' </summary>
	Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick


		' Mode 0: first tone for 1 s, second tone for 2 s, then both together for 2 s.
		If frm_main.var_Intervalle.Spielmodus = 0 Then
			'(2 Intervalle spielen , einzeln spielen , 3 Intervalle spielen, ausgehen , angehen (Typ)
			If Aktuelle_Vorspielung = 0 Then
				'2 Intervalle spielen
				'--------------------
				Aktuelle_Vorspielung = 1
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
			ElseIf Aktuelle_Vorspielung = 1 Then
				'einzeln spielen
				'---------------
				Aktuelle_Vorspielung = 2
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				Timer2.Interval = Abstand2
			ElseIf Aktuelle_Vorspielung = 2 Then
				'3 Intervalle spielen
				'--------------------
				Aktuelle_Vorspielung = 3
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
			ElseIf Aktuelle_Vorspielung = 3 Then
				'ausgehen
				'--------
				Aktuelle_Vorspielung = 0
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				frm_main.bar_int_verbleibende_zeit.Value = frm_main.bar_int_verbleibende_zeit.Maximum
				' One more than Pause because Timer1_Tick decrements before it displays, so the
				' first value shown is Pause.
				Verbleibende_Zeit = frm_main.var_Intervalle.Pause + 1
				Timer2.Stop()
				Timer1.Start()
			End If

		ElseIf frm_main.var_Intervalle.Spielmodus = 1 Then
			'(3 Intervalle spielen , einzeln spielen , 2 Intervalle spielen, ausgehen , angehen (Typ)
			If Aktuelle_Vorspielung = 0 Then
				'3 Intervalle spielen
				'--------------------
				Aktuelle_Vorspielung = 1
				' Mode 1: both tones together for 2 s, then the first tone for 1 s, then the
				' second for 2 s.
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				Timer2.Interval = Abstand2
			ElseIf Aktuelle_Vorspielung = 1 Then
				'einzeln spielen
				'---------------
				Aktuelle_Vorspielung = 2
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
				Timer2.Interval = Abstand1
			ElseIf Aktuelle_Vorspielung = 2 Then
				'2 Intervalle spielen
				'--------------------
				Aktuelle_Vorspielung = 3
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				Timer2.Interval = Abstand2
			ElseIf Aktuelle_Vorspielung = 3 Then
				'ausgehen
				'--------
				Aktuelle_Vorspielung = 0
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				frm_main.bar_int_verbleibende_zeit.Value = frm_main.bar_int_verbleibende_zeit.Maximum
				Verbleibende_Zeit = frm_main.var_Intervalle.Pause + 1
				Timer2.Stop()
				Timer1.Start()
			End If

		ElseIf frm_main.var_Intervalle.Spielmodus = 2 Then
			'(2 Intervalle spielen , ausgehen , angehen (Typ)
			If Aktuelle_Vorspielung = 0 Then
				'2 Intervalle spielen
				'--------------------
				Aktuelle_Vorspielung = 1
				' Mode 2: first tone for 1 s, then the second for 2 s, with no chord.
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
			ElseIf Aktuelle_Vorspielung = 1 Then
				'ausgehen, 2. Ton anschalten
				'---------------------------
				Aktuelle_Vorspielung = 2
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				Timer2.Interval = Abstand2
			ElseIf Aktuelle_Vorspielung = 2 Then
				'ausgehen
				'--------
				Aktuelle_Vorspielung = 0
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				frm_main.bar_int_verbleibende_zeit.Value = frm_main.bar_int_verbleibende_zeit.Maximum
				Verbleibende_Zeit = frm_main.var_Intervalle.Pause + 1
				Timer2.Stop()
				Timer1.Start()
			End If
		ElseIf frm_main.var_Intervalle.Spielmodus = 3 Then
			'(2 Intervalle , ausgehen (Typ)
			If Aktuelle_Vorspielung = 0 Then
				'2 Intervalle spielen
				'--------------------
				Aktuelle_Vorspielung = 1
				' Mode 3: both tones together for 2 s only.
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOn(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				Timer2.Interval = Abstand2
			ElseIf Aktuelle_Vorspielung = 1 Then
				'ausgehen
				'--------
				Aktuelle_Vorspielung = 0

				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Erster_Ton, Lautstärke))
				MidiPlayer.Play(New NoteOff(0, 0, Intervalle(Aktuelles_Intervall).MIDI_Zweiter_Ton, Lautstärke))
				frm_main.bar_int_verbleibende_zeit.Value = frm_main.bar_int_verbleibende_zeit.Maximum
				Verbleibende_Zeit = frm_main.var_Intervalle.Pause + 1
				Timer2.Stop()
				Timer1.Start()
			End If
		End If
	End Sub

End Module
