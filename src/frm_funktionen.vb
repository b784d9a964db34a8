''' <summary>
''' A dialog that sets the options for an exercise run and starts it on frm_main. On load it
''' translates its captions, centres itself over frm_main and restores the last choices from
''' settings section 1, using defaults when Get_Setting returns "fehler". On start it checks the
''' pause and writes the choices as numeric codes into frm_main.var_Funktionen. It then resets the
''' task number to 1, shows and aligns three panels on frm_main, calls
''' md_funktionen.fkt_Vorbereiten, optionally saves the choices and closes. The numeric codes
''' written on start must match the ones the load handler reads back.
''' </summary>
Public Class frm_funktionen

    '**************************************************************
    'Funktionen starten
    '**************************************************************
    Private Sub btn_starten_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        ' Val yields 0 for empty or non-numeric text, so "abc" is rejected like "3", while "5" or
        ' "5s" passes.
        If Val(txt_pause.Text) < 5 Then
            MsgBox("Die Pause muss mindestens 5 Sekunden betragen", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The list item's value is stored here, but the saved setting is the list index, which the
        ' load handler puts back into SelectedIndex.
        frm_main.var_Funktionen.Anzahl = Val(cbo_anzahl_intervalle.SelectedItem)
        frm_main.var_Funktionen.Pause = Val(txt_pause.Text)
        ' Codes are 0 for rdb_dur, 1 for rdb_moll and 2 otherwise; the load handler maps the same
        ' codes back to the buttons.
        If rdb_dur.Checked Then
            frm_main.var_Funktionen.Tongeschlecht = 0
        ElseIf rdb_moll.Checked Then
            frm_main.var_Funktionen.Tongeschlecht = 1
        Else
            frm_main.var_Funktionen.Tongeschlecht = 2
        End If

        If rdb_1.Checked Then
            frm_main.var_Funktionen.Schwierigkeit = 0
        ElseIf rdb_2.Checked Then
            frm_main.var_Funktionen.Schwierigkeit = 1
        Else
            frm_main.var_Funktionen.Schwierigkeit = 2
        End If

        If rdb_fb1.Checked Then
            frm_main.var_Funktionen.Anordnung = 0
        Else
            frm_main.var_Funktionen.Anordnung = 1
        End If

        ' This runs before the panels are shown, so the X of 12 set below is applied after it.
        Restore_Panel_Locations()

        ' The task counter is reset before fkt_Vorbereiten is called.
        frm_main.Aktuelle_AufgabenNr = 1

        frm_main.pnl_fkt_eingabe.Visible = True
        frm_main.pnl_fkt_header.Visible = True
        frm_main.pnl_toolbar.Visible = True

        ' Only X changes; each panel keeps its current Y.
        frm_main.pnl_fkt_eingabe.Location = New Point(12, frm_main.pnl_fkt_eingabe.Location.Y)
        frm_main.pnl_fkt_header.Location = New Point(12, frm_main.pnl_fkt_header.Location.Y)
        frm_main.pnl_toolbar.Location = New Point(12, frm_main.pnl_toolbar.Location.Y)

        ' This is called only after every var_Funktionen field and the panel state above are set.
        md_funktionen.fkt_Vorbereiten()

        If chk_einstellungen_merken.Checked Then
            Put_Setting(1, "anzahl", cbo_anzahl_intervalle.SelectedIndex.ToString())
            Put_Setting(1, "pause", txt_pause.Text)
            Put_Setting(1, "tonart", frm_main.var_Funktionen.Tongeschlecht.ToString())
            Put_Setting(1, "funktionen", frm_main.var_Funktionen.Schwierigkeit.ToString())
            Put_Setting(1, "anordnung", frm_main.var_Funktionen.Anordnung.ToString())
        End If
        ' The dialog closes whether or not the settings were saved.
        Me.Close()
    End Sub

    '**************************************************************
    'Formular laden
    '**************************************************************
    Private Sub frm_funktionen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strValue As String

        Me.Text = Übersetzen(141)
        Me.GroupBox3.Text = Übersetzen(41)
        Me.Label1.Text = Übersetzen(71)
        Me.Label3.Text = Übersetzen(43)
        Me.GroupBox1.Text = Übersetzen(91)
        Me.rdb_moll.Text = Übersetzen(92)
        Me.rdb_beides.Text = Übersetzen(93)
        Me.rdb_dur.Text = Übersetzen(39)
        Me.GroupBox2.Text = Übersetzen(133)
        Me.rdb_1.Text = Übersetzen(134)
        Me.rdb_2.Text = Übersetzen(135)
        Me.rdb_3.Text = Übersetzen(136)
        Me.chk_einstellungen_merken.Text = Übersetzen(18)
        Me.btn_starten.Text = Übersetzen(30)
        Me.GroupBox4.Text = Übersetzen(138)
        Me.rdb_fb1.Text = Übersetzen(139)
        Me.rdb_fb2.Text = Übersetzen(142)

        'Position des Formulars
        Me.Location = New Point(frm_main.Location.X + (frm_main.Width - Me.Width) \ 2, frm_main.Location.Y + (frm_main.Height - Me.Height) \ 2)

        'Letzte Einstellungen laden
        'Nur wenn es nicht die erste Progammausführung ist
        If Get_Setting(1, "anzahl") = "fehler" Then
            'Falls erste Programausführung, dann Standard "8"
            Me.cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            ' The stored value is a list index, for example "4" selects the fifth entry.
            Me.cbo_anzahl_intervalle.SelectedIndex = Val(Get_Setting(1, "anzahl"))
        End If

        ' "fehler" marks a key that has no stored value yet, so the default applies.
        If Get_Setting(1, "pause") = "fehler" Then
            Me.txt_pause.Text = "10"
        Else
            Me.txt_pause.Text = Get_Setting(1, "pause")
        End If

        strValue = Get_Setting(1, "tonart")
        ' A stored value other than "fehler", "0", "1" or "2" matches no branch, and no button is
        ' checked here.
        If strValue = "fehler" Then
            Me.rdb_beides.Checked = True
        ElseIf strValue = "0" Then
            Me.rdb_dur.Checked = True
        ElseIf strValue = "1" Then
            Me.rdb_moll.Checked = True
        ElseIf strValue = "2" Then
            Me.rdb_beides.Checked = True
        End If

        strValue = Get_Setting(1, "funktionen")
        If strValue = "fehler" Then
            Me.rdb_1.Checked = True
        ElseIf strValue = "0" Then
            Me.rdb_1.Checked = True
        ElseIf strValue = "1" Then
            Me.rdb_2.Checked = True
        ElseIf strValue = "2" Then
            Me.rdb_3.Checked = True
        End If

        strValue = Get_Setting(1, "anordnung")
        If strValue = "fehler" Then
            Me.rdb_fb1.Checked = True
        ElseIf strValue = "0" Then
            Me.rdb_fb1.Checked = True
        ElseIf strValue = "1" Then
            Me.rdb_fb2.Checked = True
        End If
    End Sub

End Class
