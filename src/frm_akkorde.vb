''' <summary>
''' A chord exercise settings dialog. On load it fills captions with translated texts and restores
''' the last inputs from settings section 3, or defaults where Get_Setting returns "fehler". On
''' start it validates the inputs and writes them into the shared frm_main.var_Akkorde. It then
''' shows and positions the chord panels on frm_main, optionally saves the inputs to section 3,
''' calls md_akkorde.Akk_Vorbereiten and closes itself. Akk_Vorbereiten runs only after every
''' var_Akkorde field and frm_main.Aktuelle_AufgabenNr have been set.
''' </summary>
Public Class frm_akkorde

    Private Sub cbo_anzahl_intervalle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_anzahl_intervalle.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Ticks all nine choices at once; each can still be unticked individually before starting.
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
    End Sub

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        'Formulareingaben auswerten, wenn korrekt Werte in Main übernehmen und Eingabepanel in Main sichtbar machen
        Dim tmp As String

        'Eingaben validieren

        txt_pause.Text = Trim(txt_pause.Text)

        ' Val yields 0 for text that does not start with a number, so empty, non-numeric, zero and
        ' negative input are all rejected here; text such as "12abc" passes as 12.
        If txt_pause.Text = "" Or Val(txt_pause.Text) <= 0 Then
            MsgBox(md_language.Übersetzen(124), MsgBoxStyle.Information, md_language.Übersetzen(219))
            Exit Sub
        End If

        If cbo_anzahl_intervalle.SelectedIndex = -1 Then
            MsgBox(md_language.Übersetzen(229), MsgBoxStyle.Information, md_language.Übersetzen(219))
            Exit Sub
        End If

        If cbo_vorspielmodus.SelectedIndex = -1 Then
            MsgBox(md_language.Übersetzen(230), MsgBoxStyle.Information, md_language.Übersetzen(219))
            Exit Sub
        End If

        ' Rejects this one combination of options. Unlike the other messages, this one is shown
        ' without a title argument.
        If RadioButton6.Checked = True And int_5.Checked = True And int_6.Checked = True Then
            MsgBox(md_language.Übersetzen(231), MsgBoxStyle.Information)
            Exit Sub
        End If

        'Variablen setzen
        frm_main.var_Akkorde.Anzahl = CInt(Val(cbo_anzahl_intervalle.SelectedItem))
        ' CInt rounds to the nearest integer with ties to even, so "2.5" becomes 2.
        frm_main.var_Akkorde.Pause = CInt(Val(txt_pause.Text))
        ' Spielmodus is the position among the four play mode items added in the Load handler.
        frm_main.var_Akkorde.Spielmodus = CInt(cbo_vorspielmodus.SelectedIndex)

        ' Anordnung is 0 when RadioButton5 is chosen and 1 otherwise.
        If RadioButton5.Checked = True Then
            frm_main.var_Akkorde.Anordnung = 0
        Else
            frm_main.var_Akkorde.Anordnung = 1
        End If

        'Variablen setzen
        frm_main.var_Akkorde.Auswahl = New Collection

        ' Auswahl is a fresh Collection each run. It holds the translated caption texts (keys
        ' 220–228, the same ones used for the checkbox captions in Load), in checkbox order,
        ' rather than numbers.
        If int_1.Checked = True Then
            frm_main.var_Akkorde.Auswahl.Add(md_language.Übersetzen(220))
        End If
        If int_2.Checked = True Then
            frm_main.var_Akkorde.Auswahl.Add(md_language.Übersetzen(221))
        End If
        If int_3.Checked = True Then
            frm_main.var_Akkorde.Auswahl.Add(md_language.Übersetzen(222))
        End If
        If int_4.Checked = True Then
            frm_main.var_Akkorde.Auswahl.Add(md_language.Übersetzen(223))
        End If
        If int_5.Checked = True Then
            frm_main.var_Akkorde.Auswahl.Add(md_language.Übersetzen(224))
        End If
        If int_6.Checked = True Then
            frm_main.var_Akkorde.Auswahl.Add(md_language.Übersetzen(225))
        End If
        If int_7.Checked = True Then
            frm_main.var_Akkorde.Auswahl.Add(md_language.Übersetzen(226))
        End If
        If int_8.Checked = True Then
            frm_main.var_Akkorde.Auswahl.Add(md_language.Übersetzen(227))
        End If
        If int_9.Checked = True Then
            frm_main.var_Akkorde.Auswahl.Add(md_language.Übersetzen(228))
        End If

        ' The checks above have already written into frm_main.var_Akkorde. A rejected attempt
        ' therefore leaves those fields changed without showing the panels.
        If frm_main.var_Akkorde.Auswahl.Count() = 0 Then
            MsgBox(md_language.Übersetzen(217), MsgBoxStyle.Information, md_language.Übersetzen(219))
            Exit Sub
        End If

        ' The two range selections must be at least 24 list positions apart. The defaults 19 and
        ' 43 give 24 and pass, while 20 and 43 give 23 and are rejected.
        If cbo_höchster_ton.SelectedIndex - cbo_tiefster_ton.SelectedIndex < 24 Then
            MsgBox(md_language.Übersetzen(127), MsgBoxStyle.Information, md_language.Übersetzen(219))
            Exit Sub
        End If

        ' Panel locations are restored before the interval panels' Y positions are read below.
        ' Task number 3 is the same section number used for this dialog's settings.
        md_main.Restore_Panel_Locations()
        frm_main.Aktuelle_AufgabenNr = 3

        ' List position plus 36 gives the MIDI note number, so index 0 is note 36 and the defaults
        ' 19 and 43 become 55 and 79.
        frm_main.var_Akkorde.midi_tiefster_ton = CByte(cbo_tiefster_ton.SelectedIndex + 36)
        frm_main.var_Akkorde.midi_höchster_ton = CByte(cbo_höchster_ton.SelectedIndex + 36)

        'Panels aktivieren
        frm_main.pnl_akk_eingabe.Visible = True
        frm_main.pnl_akk_header.Visible = True
        frm_main.pnl_toolbar.Visible = True

        ' The chord panels take the fixed X position 12 and reuse the interval panels' Y
        ' positions; the toolbar keeps its own Y.
        frm_main.pnl_akk_eingabe.Location = New Point(12, frm_main.pnl_int_eingabe.Location.Y)
        frm_main.pnl_akk_header.Location = New Point(12, frm_main.pnl_int_header.Location.Y)
        frm_main.pnl_toolbar.Location = New Point(12, frm_main.pnl_toolbar.Location.Y)

        ' Combo boxes are saved as indices and the pause as the trimmed text. Grundstellung is
        ' saved as Boolean.ToString, i.e. "True" or "False", which Load compares against.
        If chk_einstellungen_merken.Checked = True Then
            md_xml.Put_Setting(3, "anzahl", CStr(cbo_anzahl_intervalle.SelectedIndex))
            md_xml.Put_Setting(3, "pause", txt_pause.Text)

            ' Builds a comma list of the ticked numbers. With int_2 and int_5 ticked it becomes
            ' "2,5," and then "2,5" after the trailing comma is cut off. The length guard keeps
            ' Mid from getting a negative length when nothing is ticked.
            tmp = ""
            If int_1.Checked = True Then tmp = tmp & "1,"
            If int_2.Checked = True Then tmp = tmp & "2,"
            If int_3.Checked = True Then tmp = tmp & "3,"
            If int_4.Checked = True Then tmp = tmp & "4,"
            If int_5.Checked = True Then tmp = tmp & "5,"
            If int_6.Checked = True Then tmp = tmp & "6,"
            If int_7.Checked = True Then tmp = tmp & "7,"
            If int_8.Checked = True Then tmp = tmp & "8,"
            If int_9.Checked = True Then tmp = tmp & "9,"

            If Len(tmp) > 0 Then
                tmp = Mid(tmp, 1, Len(tmp) - 1)
            End If

            md_xml.Put_Setting(3, "auswahl", tmp)
            md_xml.Put_Setting(3, "grundstellung", RadioButton5.Checked.ToString)
            md_xml.Put_Setting(3, "tt", cbo_tiefster_ton.SelectedIndex.ToString)
            md_xml.Put_Setting(3, "ht", cbo_höchster_ton.SelectedIndex.ToString)
            md_xml.Put_Setting(3, "vorspielmodus", cbo_vorspielmodus.SelectedIndex.ToString)
        End If

        'Aktuelle Aufgabe starten
        md_akkorde.Akk_Vorbereiten()
        ' Closing comes last, so the dialog's controls are still available while Akk_Vorbereiten
        ' runs.
        Me.Close()
    End Sub

    Private Sub frm_akkorde_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tmp() As String
        Dim i As Integer
        ' Every visible caption and the play mode items come from translation keys, so the dialog
        ' follows the current language each time it loads.
        Me.Text = md_language.Übersetzen(219)
        GroupBox1.Text = md_language.Übersetzen(41)
        Label1.Text = md_language.Übersetzen(71)
        Label2.Text = md_language.Übersetzen(42)
        Label3.Text = md_language.Übersetzen(43)
        GroupBox2.Text = md_language.Übersetzen(214)
        int_1.Text = md_language.Übersetzen(220)
        int_2.Text = md_language.Übersetzen(221)
        int_3.Text = md_language.Übersetzen(222)
        int_4.Text = md_language.Übersetzen(223)
        int_5.Text = md_language.Übersetzen(224)
        int_6.Text = md_language.Übersetzen(225)
        int_7.Text = md_language.Übersetzen(226)
        int_8.Text = md_language.Übersetzen(227)
        int_9.Text = md_language.Übersetzen(228)
        btn_alle_auswählen.Text = md_language.Übersetzen(106)
        RadioButton5.Text = md_language.Übersetzen(215)
        RadioButton6.Text = md_language.Übersetzen(216)
        Label5.Text = md_language.Übersetzen(113)
        Label6.Text = md_language.Übersetzen(114)
        GroupBox3.Text = md_language.Übersetzen(49)

        cbo_vorspielmodus.Items.Clear()
        cbo_vorspielmodus.Items.Add(md_language.Übersetzen(115))
        cbo_vorspielmodus.Items.Add(md_language.Übersetzen(116))
        cbo_vorspielmodus.Items.Add(md_language.Übersetzen(117))
        cbo_vorspielmodus.Items.Add(md_language.Übersetzen(118))

        chk_einstellungen_merken.Text = md_language.Übersetzen(18)
        btn_starten.Text = md_language.Übersetzen(30)

        ' Centers the dialog over frm_main using integer division: a 800-pixel main form and a
        ' 400-pixel dialog put the dialog 200 pixels right of the main form's left edge.
        Me.Location = New Point(frm_main.Location.X + (frm_main.Width - Me.Width) \ 2, frm_main.Location.Y + (frm_main.Height - Me.Height) \ 2)

        'Einstellungen aus XML auslesen
        If md_xml.Get_Setting(3, "anzahl") = "fehler" Then
            ' Each setting falls back to a default when Get_Setting returns "fehler". Otherwise
            ' the stored index goes through Val, so a non-numeric stored value selects index 0.
            cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            cbo_anzahl_intervalle.SelectedIndex = CInt(Val(md_xml.Get_Setting(3, "anzahl")))
        End If

        If md_xml.Get_Setting(3, "pause") = "fehler" Then
            txt_pause.Text = "10"
        Else
            txt_pause.Text = md_xml.Get_Setting(3, "pause")
        End If

        ' Without a saved selection all nine boxes are cleared. A saved list only ticks the
        ' numbers it names: "2,5" splits into "2" and "5", unknown tokens are ignored, and unnamed
        ' boxes keep their designer state.
        If md_xml.Get_Setting(3, "auswahl") = "fehler" Then
            int_1.Checked = False
            int_2.Checked = False
            int_3.Checked = False
            int_4.Checked = False
            int_5.Checked = False
            int_6.Checked = False
            int_7.Checked = False
            int_8.Checked = False
            int_9.Checked = False
        Else
            tmp = md_xml.Get_Setting(3, "auswahl").Split(","c)
            i = 0
            If tmp.Length > 0 Then
                For i = 0 To tmp.Length - 1
                    If tmp(i) = "1" Then int_1.Checked = True
                    If tmp(i) = "2" Then int_2.Checked = True
                    If tmp(i) = "3" Then int_3.Checked = True
                    If tmp(i) = "4" Then int_4.Checked = True
                    If tmp(i) = "5" Then int_5.Checked = True
                    If tmp(i) = "6" Then int_6.Checked = True
                    If tmp(i) = "7" Then int_7.Checked = True
                    If tmp(i) = "8" Then int_8.Checked = True
                    If tmp(i) = "9" Then int_9.Checked = True
                Next
            End If
        End If

        ' A missing value and the exact text "True" both select RadioButton5; any other stored
        ' text selects RadioButton6.
        If md_xml.Get_Setting(3, "grundstellung") = "fehler" Then
            RadioButton5.Checked = True
        ElseIf md_xml.Get_Setting(3, "grundstellung") = "True" Then
            RadioButton5.Checked = True
        Else
            RadioButton6.Checked = True
        End If

        If md_xml.Get_Setting(3, "tt") = "fehler" Then
            ' The default 19 and the default 43 below are exactly 24 positions apart, the smallest
            ' span the start button accepts.
            cbo_tiefster_ton.SelectedIndex = 19
        Else
            cbo_tiefster_ton.SelectedIndex = CInt(Val(md_xml.Get_Setting(3, "tt")))
        End If

        If md_xml.Get_Setting(3, "ht") = "fehler" Then
            cbo_höchster_ton.SelectedIndex = 43
        Else
            cbo_höchster_ton.SelectedIndex = CInt(Val(md_xml.Get_Setting(3, "ht")))
        End If

        If md_xml.Get_Setting(3, "vorspielmodus") = "fehler" Then
            ' Defaults to the first play mode item.
            cbo_vorspielmodus.SelectedIndex = 0
        Else
            cbo_vorspielmodus.SelectedIndex = CInt(Val(md_xml.Get_Setting(3, "vorspielmodus")))
        End If
    End Sub
End Class
