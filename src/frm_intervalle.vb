' Collects the settings for a series of interval exercises and hands them to frm_main. On load,
' the form translates its captions through Übersetzen and fills the two pitch lists with 61
' chromatic note names built by Get_Ton_Name. It then centres itself over frm_main and restores
' earlier choices from Get_Setting, using a default wherever a key returns "fehler". The start
' button checks the choices, writes them into frm_main.var_Intervalle, shows and places the main
' panels and calls Int_Vorbereiten. If asked, it stores the choices with Put_Setting under the
' same keys that loading reads. The pitch lists' indices serve both as the saved values and as
' semitone offsets for the MIDI range.
Imports System.Drawing
Public Class frm_intervalle

    Private Sub frm_intervalle_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub frm_intervalle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

    ''' <summary>
    ''' Builds a note name from a scale step, an octave and an accidental (0 none, 1 sharp, 2 flat).
    ''' With Aktuelle_Sprache 0 it uses German spelling with Helmholtz-style octave marks; otherwise
    ''' it uses letter, # or b, and a number. Example: step 4, octave 0, accidental 1 gives "fis'"
    ''' in German and "F#4" otherwise. A step outside 1 to 7 leaves the letter empty.
    ''' </summary>
    Private Function Get_Ton_Name(ByVal Tonnummer As Integer, ByVal Oktave As Integer, ByVal Vorzeichen As Integer) As String
        '1 = c, 2 = d, 3 = e, 4 = f, 5 = g, 6 = a, 7 = h, Oktave = -2 = Subkontra (C), -1 = Kontra (c), 0 = Einmal Gestrichen (c'), 1 = Zweimal Gestrichen (c'')
        Dim name As String = ""
        If Aktuelle_Sprache = 0 Then
            If Tonnummer = 1 Then name = "c"
            If Tonnummer = 2 Then name = "d"
            If Tonnummer = 3 Then name = "e"
            If Tonnummer = 4 Then name = "f"
            If Tonnummer = 5 Then name = "g"
            If Tonnummer = 6 Then name = "a"
            If Tonnummer = 7 Then name = "h"

            ' This runs before the accidental is appended, so the suffix stays lowercase: step 1
            ' at octave -2 with a sharp gives "Cis".
            If Oktave = -2 Then name = UCase(name) 'die Subkontra-Oktave wird als Grossbuchstabe geschrieben

            ' A sharp always appends "is". The flat branches below only run for accidental 2, so
            ' the two never combine.
            If Vorzeichen = 1 Then name = name & "is"
            ' Flat spelling: step 7 is replaced wholly by "b", and steps 3 and 6 take only "s"
            ' (giving "es" and "as"). The other steps take "es", for example "des".
            If Vorzeichen = 2 And Tonnummer = 7 Then
                name = "b"
                If Oktave = -2 Then name = UCase(name) 'Das B bei der Subkontra-Oktave wird als Grossbuchstabe geschrieben
            ElseIf Vorzeichen = 2 And (Tonnummer = 3 Or Tonnummer = 6) Then
                name = name & "s"
            ElseIf Vorzeichen = 2 And Tonnummer <> 7 Then
                name = name & "es"
            End If

            ' Octaves -1 and -2 get no mark, and 0 to 3 get one to four apostrophes. Any other
            ' octave value also gets none. Example: step 5 at octave 1 gives "g''".
            If Oktave <> -1 Then
                If Oktave = 0 Then
                    name = name & "'"
                ElseIf Oktave = 1 Then
                    name = name & "''"
                ElseIf Oktave = 2 Then
                    name = name & "'''"
                ElseIf Oktave = 3 Then
                    name = name & "''''"
                End If
            End If

        Else
            ' Non-German names use the letter B for step 7, where the German branch uses h.
            If Tonnummer = 1 Then name = "C"
            If Tonnummer = 2 Then name = "D"
            If Tonnummer = 3 Then name = "E"
            If Tonnummer = 4 Then name = "F"
            If Tonnummer = 5 Then name = "G"
            If Tonnummer = 6 Then name = "A"
            If Tonnummer = 7 Then name = "B"

            If Vorzeichen = 1 Then name = name & "#"
            If Vorzeichen = 2 Then name = name & "b"

            ' Example: octave -2 gives 2, so the lowest C in the lists reads "C2", and octave 0
            ' gives "C4".
            name = name & (Oktave + 4).ToString 'die Oktavnummer errechnet sich als Oktave + 4
        End If

        Return name
    End Function

    ''' <summary>
    ''' The lists must be filled before the stored SelectedIndex values are applied below, because a
    ''' ComboBox index can only point at an existing item.
    ''' </summary>
    Private Sub frm_intervalle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x As Integer
        Dim pos() As String
        Dim A_Pos As String
        Dim i As Integer

        Me.Text = Übersetzen(94) 'Intervalle
        GroupBox1.Text = Übersetzen(41) 'Einstellungen
        Label1.Text = Übersetzen(71) 'Anzahl
        Label2.Text = Übersetzen(42) 'Pause
        Label3.Text = Übersetzen(43) ' Sekunden
        GroupBox2.Text = Übersetzen(95) 'Intervallauswahl
        int_1.Text = Übersetzen(96) 'Prime
        int_2.Text = Übersetzen(97) 'Sekunde
        int_3.Text = Übersetzen(98) 'Terz
        int_4.Text = Übersetzen(99) 'Quarte
        int_5.Text = Übersetzen(100) 'Quinte
        int_6.Text = Übersetzen(101) 'Sexte
        int_7.Text = Übersetzen(102) 'Septime
        int_8.Text = Übersetzen(103) 'Oktave
        int_9.Text = Übersetzen(104) 'None
        int_10.Text = Übersetzen(105) 'Decime
        int_trit.Text = Übersetzen(119) 'Tritonus
        btn_alle_auswählen.Text = Übersetzen(106)  'Alle Auswählen
        rdb_reine_intervalle.Text = Übersetzen(107) 'Reine Intervalle
        rdb_alle_intervalle.Text = Übersetzen(108) 'Alle Intervalle
        Label4.Text = Übersetzen(109) 'Richtung:
        Label5.Text = Übersetzen(113) ' "Tiefster Ton:"
        Label6.Text = Übersetzen(114) ' "Höchster Ton:"
        GroupBox3.Text = Übersetzen(49)
        cbo_vorspielmodus.Items.Clear()
        cbo_vorspielmodus.Items.Add(Übersetzen(115))
        cbo_vorspielmodus.Items.Add(Übersetzen(116))
        cbo_vorspielmodus.Items.Add(Übersetzen(117))
        cbo_vorspielmodus.Items.Add(Übersetzen(118))
        chk_einstellungen_merken.Text = Übersetzen(18) 'Einstellungen für das nächste Mal merken
        btn_starten.Text = Übersetzen(30) 'Starten

        cbo_richtung.Items.Clear()
        cbo_richtung.Items.Add(Übersetzen(110)) 'Nur aufwärts
        cbo_richtung.Items.Add(Übersetzen(111)) 'Nur Abwärts
        cbo_richtung.Items.Add(Übersetzen(112)) 'Aufwärts und Abwärts

        cbo_tiefster_ton.Items.Clear()
        cbo_höchster_ton.Items.Clear()
        'Toncombos füllen
        For x = -2 To 2
            A_Pos = Get_Ton_Name(1, x, 0)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(1, x, 1)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(2, x, 0)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(2, x, 1)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(3, x, 0)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(4, x, 0)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(4, x, 1)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(5, x, 0)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(5, x, 1)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(6, x, 0)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(6, x, 1)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
            A_Pos = Get_Ton_Name(7, x, 0)
            cbo_tiefster_ton.Items.Add(A_Pos)
            cbo_höchster_ton.Items.Add(A_Pos)
        Next
        ' A final c at octave 3 closes the range as index 60, making 61 entries in each list.
        A_Pos = Get_Ton_Name(1, 3, 0)
        cbo_tiefster_ton.Items.Add(A_Pos)
        cbo_höchster_ton.Items.Add(A_Pos)

        ' Centres this form over frm_main with integer division, using frm_main's current position
        ' and size.
        Me.Location = New Point(frm_main.Location.X + (frm_main.Width - Me.Width) \ 2, frm_main.Location.Y + (frm_main.Height - Me.Height) \ 2)
        ' Enstellungen laden
        If Get_Setting(0, "anzahl") = "fehler" Then
            cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            ' The stored value is the list index saved by btn_starten_Click, not the number shown
            ' in the list.
            cbo_anzahl_intervalle.SelectedIndex = Val(Get_Setting(0, "anzahl"))
        End If

        If Get_Setting(0, "pause") = "fehler" Then
            txt_pause.Text = "10"
        Else
            txt_pause.Text = Get_Setting(0, "pause")
        End If

        ' With no stored selection every interval box starts unchecked, so the user must tick one
        ' before starting.
        If Get_Setting(0, "auswahl") = "fehler" Then
            int_1.Checked = False
            int_2.Checked = False
            int_3.Checked = False
            int_4.Checked = False
            int_5.Checked = False
            int_6.Checked = False
            int_7.Checked = False
            int_8.Checked = False
            int_9.Checked = False
            int_10.Checked = False
            int_trit.Checked = False
        Else
            ' The stored string is a comma list of box numbers, with "t" for the tritone, as
            ' written by btn_starten_Click. Unknown entries are ignored, and boxes not named are
            ' not unchecked here.
            pos = Get_Setting(0, "auswahl").Split(","c)
            i = 0
            If pos.Length > 0 Then
                For i = 0 To pos.Length - 1
                    If pos(i) = "1" Then int_1.Checked = True
                    If pos(i) = "2" Then int_2.Checked = True
                    If pos(i) = "3" Then int_3.Checked = True
                    If pos(i) = "4" Then int_4.Checked = True
                    If pos(i) = "5" Then int_5.Checked = True
                    If pos(i) = "6" Then int_6.Checked = True
                    If pos(i) = "7" Then int_7.Checked = True
                    If pos(i) = "8" Then int_8.Checked = True
                    If pos(i) = "9" Then int_9.Checked = True
                    If pos(i) = "10" Then int_10.Checked = True
                    If pos(i) = "t" Then int_trit.Checked = True
                Next
            End If
        End If

        If Get_Setting(0, "rein") = "fehler" Then
            rdb_reine_intervalle.Checked = True
        Else
            ' The value was stored with Boolean.ToString, so only the exact text "True" selects
            ' pure intervals. Any other stored text selects all intervals.
            If Get_Setting(0, "rein") = "True" Then
                rdb_reine_intervalle.Checked = True
            Else
                rdb_alle_intervalle.Checked = True
            End If
        End If

        If Get_Setting(0, "tt") = "fehler" Then
            ' Default 19 is g in octave -1 ("g" or "G3"), which becomes MIDI note 55 through the
            ' +36 offset applied when starting.
            cbo_tiefster_ton.SelectedIndex = 19
        Else
            cbo_tiefster_ton.SelectedIndex = Val(Get_Setting(0, "tt"))
        End If

        If Get_Setting(0, "ht") = "fehler" Then
            ' Default 43 is g in octave 1 ("g''" or "G5"), MIDI 79. Its gap of 24 to the default
            ' lowest note is exactly the smallest span btn_starten_Click accepts.
            cbo_höchster_ton.SelectedIndex = 43
        Else
            cbo_höchster_ton.SelectedIndex = Val(Get_Setting(0, "ht"))
        End If

        If Get_Setting(0, "vorspielmodus") = "fehler" Then
            cbo_vorspielmodus.SelectedIndex = 0
        Else
            cbo_vorspielmodus.SelectedIndex = Val(Get_Setting(0, "vorspielmodus"))
        End If

        If Get_Setting(0, "richtung") = "fehler" Then
            cbo_richtung.SelectedIndex = 0
        Else
            cbo_richtung.SelectedIndex = Val(Get_Setting(0, "richtung"))
        End If

    End Sub


    ''' <summary>
    ''' The checks run in a fixed order and stop at the first problem with a translated message, so
    ''' each click shows at most one message. The series is started, the settings optionally saved
    ''' and the form closed only when every check passes.
    ''' </summary>
    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        Dim einstellungen As String

        ' The trimmed text is written back so the saved pause has no surrounding spaces. Val stops
        ' at the first non-numeric character, so "10s" becomes 10 and passes.
        txt_pause.Text = Trim(txt_pause.Text)
        If txt_pause.Text = "" Or Val(txt_pause.Text) <= 0 Then
            MsgBox(Übersetzen(124), MsgBoxStyle.Information, Übersetzen(94)) 'Sie müssen eine gültige Pause eingeben
            Exit Sub
        End If
        If cbo_anzahl_intervalle.SelectedIndex = -1 Then
            MsgBox(Übersetzen(122), MsgBoxStyle.Information, Übersetzen(94)) 'Sie müssen die Anzahl auswählen 
            Exit Sub
        End If
        If cbo_richtung.SelectedIndex = -1 Then
            MsgBox(Übersetzen(125), MsgBoxStyle.Information, Übersetzen(94)) 'Sie müssen die Richtung auswählen
            Exit Sub
        End If
        If cbo_vorspielmodus.SelectedIndex = -1 Then
            MsgBox(Übersetzen(126), MsgBoxStyle.Information, Übersetzen(94)) 'Sie müssen einen Vorspielmodus auswählen
            Exit Sub
        End If

        ' Anzahl is parsed from the chosen item's text, whereas the saved setting keeps the index.
        ' Fields written to var_Intervalle from here on stay changed even if a later check exits
        ' the method.
        frm_main.var_Intervalle.Anzahl = Val(cbo_anzahl_intervalle.SelectedItem)

        ' Direction indices 0, 1 and 2 map to 1, -1 and 0.
        If cbo_richtung.SelectedIndex = 0 Then
            frm_main.var_Intervalle.Richtung = 1 'Nur Aufwärts
        ElseIf cbo_richtung.SelectedIndex = 1 Then
            frm_main.var_Intervalle.Richtung = -1  'Nur Abwärts
        Else
            frm_main.var_Intervalle.Richtung = 0 'Aufwärts und Abwärts
        End If
        If rdb_reine_intervalle.Checked = True Then
            frm_main.var_Intervalle.Art = 0  'Reine Intervalle
        Else
            frm_main.var_Intervalle.Art = 1  'Alle Intervalle
        End If

        frm_main.var_Intervalle.Pause = Val(txt_pause.Text)
        ' A new Collection replaces any earlier selection. The added numbers match semitone
        ' distances (0 prime, 5 fourth, 6 tritone, 7 fifth, 12 octave). The second, third, sixth,
        ' ninth and tenth boxes always add 2, 4, 9, 14 and 16 respectively, and add the number one
        ' lower only with all intervals. The seventh always adds 10 and adds 11 only with all
        ' intervals. Example: pure mode with third and fifth ticked gives 4 and 7.
        frm_main.var_Intervalle.Auswahl = New Collection
        If int_1.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(0)
        If int_2.Checked = True And rdb_alle_intervalle.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(1)
        If int_2.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(2)
        If int_3.Checked = True And rdb_alle_intervalle.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(3)
        If int_3.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(4)
        If int_4.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(5)
        If int_trit.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(6)
        If int_5.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(7)
        If int_6.Checked = True And rdb_alle_intervalle.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(8)
        If int_6.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(9)
        If int_7.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(10)
        If int_7.Checked = True And rdb_alle_intervalle.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(11)
        If int_8.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(12)
        If int_9.Checked = True And rdb_alle_intervalle.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(13)
        If int_9.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(14)
        If int_10.Checked = True And rdb_alle_intervalle.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(15)
        If int_10.Checked = True Then frm_main.var_Intervalle.Auswahl.Add(16)
        ' Every checked box adds at least one number, so an empty collection means no box is
        ' checked.
        If frm_main.var_Intervalle.Auswahl.Count = 0 Then
            MsgBox(Übersetzen(123), MsgBoxStyle.Information, Übersetzen(94))
            Exit Sub
        End If
        ' The pitch range must span at least 24 list positions, which is two octaves of semitones.
        ' For example, 19 to 42 gives 23 and is rejected, while 19 to 43 passes. A lowest note
        ' above the highest gives a negative gap and is also rejected.
        If cbo_höchster_ton.SelectedIndex - cbo_tiefster_ton.SelectedIndex < 24 Then
            MsgBox(Übersetzen(127), MsgBoxStyle.Information, Übersetzen(94))
            Exit Sub
        End If
        'Bühne vorbereiten.....
        Restore_Panel_Locations()

        ' The task number is reset and the remaining var_Intervalle fields are filled before
        ' Int_Vorbereiten runs, so it sees the complete settings.
        frm_main.Aktuelle_AufgabenNr = 0 'neue Intervallserie starten
        ' Example: list index 0 gives MIDI 36, index 19 gives 55 and index 60 gives 96. The same
        ' offset works for both lists because they hold the same 61 entries.
        frm_main.var_Intervalle.midi_tiefster_ton = cbo_tiefster_ton.SelectedIndex + 36 'Entspricht dem grossen 'C' plus Index
        frm_main.var_Intervalle.midi_höchster_ton = cbo_höchster_ton.SelectedIndex + 36 'Entspricht dem grossen 'C' plus Index                
        ' The play mode is passed on as the raw list index, 0 to 3.
        frm_main.var_Intervalle.Spielmodus = cbo_vorspielmodus.SelectedIndex
        frm_main.pnl_int_eingabe.Visible = True
        frm_main.pnl_int_header.Visible = True
        frm_main.pnl_toolbar.Visible = True

        ' Only X is set to 12; each panel keeps its current Y.
        frm_main.pnl_int_eingabe.Location = New Point(12, frm_main.pnl_int_eingabe.Location.Y)
        frm_main.pnl_int_header.Location = New Point(12, frm_main.pnl_int_header.Location.Y)
        frm_main.pnl_toolbar.Location = New Point(12, frm_main.pnl_toolbar.Location.Y)

        Int_Vorbereiten() 'intervalleneingabe vorbereiten

        'Einstellungen für das nächste Mal speichern
        If chk_einstellungen_merken.Checked Then
            ' Settings are saved only after the series has started and only if the box is ticked.
            ' Each key matches one read in frm_intervalle_Load.
            Put_Setting(0, "anzahl", cbo_anzahl_intervalle.SelectedIndex)
            Put_Setting(0, "pause", txt_pause.Text)
            ' Builds the comma list read back on load. For example, prime, fifth and tritone give
            ' "1,5,t,", and the Mid call below cuts the trailing comma to "1,5,t".
            einstellungen = ""
            If int_1.Checked = True Then einstellungen = einstellungen & "1,"
            If int_2.Checked = True Then einstellungen = einstellungen & "2,"
            If int_3.Checked = True Then einstellungen = einstellungen & "3,"
            If int_4.Checked = True Then einstellungen = einstellungen & "4,"
            If int_5.Checked = True Then einstellungen = einstellungen & "5,"
            If int_6.Checked = True Then einstellungen = einstellungen & "6,"
            If int_7.Checked = True Then einstellungen = einstellungen & "7,"
            If int_8.Checked = True Then einstellungen = einstellungen & "8,"
            If int_9.Checked = True Then einstellungen = einstellungen & "9,"
            If int_10.Checked = True Then einstellungen = einstellungen & "10,"
            If int_trit.Checked = True Then einstellungen = einstellungen & "t,"
            If Len(einstellungen) > 0 Then einstellungen = Mid(einstellungen, 1, Len(einstellungen) - 1)
            Put_Setting(0, "auswahl", einstellungen)
            ' Saved as "True" or "False", which loading compares against "True".
            Put_Setting(0, "rein", rdb_reine_intervalle.Checked.ToString)
            Put_Setting(0, "richtung", cbo_richtung.SelectedIndex.ToString)
            Put_Setting(0, "tt", cbo_tiefster_ton.SelectedIndex.ToString)
            Put_Setting(0, "ht", cbo_höchster_ton.SelectedIndex.ToString)
            Put_Setting(0, "vorspielmodus", cbo_vorspielmodus.SelectedIndex.ToString)
        End If

        ' This line is reached only after all checks pass; an early Exit Sub leaves the form open
        ' for correction.
        Me.Close()

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    ''' <summary>
    ''' Ticks all eleven interval boxes. The pure or all choice still decides which numbers each box
    ''' adds when starting.
    ''' </summary>
    Private Sub btn_alle_auswählen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_alle_auswählen.Click
        int_1.Checked = True
        int_2.Checked = True
        int_3.Checked = True
        int_4.Checked = True
        int_5.Checked = True
        int_6.Checked = True
        int_7.Checked = True
        int_8.Checked = True
        int_9.Checked = True
        int_10.Checked = True
        int_trit.Checked = True
    End Sub

End Class
