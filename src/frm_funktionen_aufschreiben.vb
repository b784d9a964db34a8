''' <summary>
''' Dialog that collects the settings for the function writing exercise: how many items, major,
''' minor or both, and one of three difficulty levels. On load it shows the values stored under
''' settings group 6, or defaults if none were saved. On start it writes the choices into
''' frm_main.var_Fkt_Aufschreiben and can save them. It then hands control back to the main form's
''' preparation routine and closes.
''' </summary>
Public Class frm_funktionen_aufschreiben

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        ' Val reads the number from the item's text, not its position; the saved value below is
        ' the index instead.
        frm_main.var_Fkt_Aufschreiben.Anzahl = CInt(Val(cbo_anzahl_intervalle.SelectedItem))


        'tongeschecht checken
        If rdb_dur.Checked Then
            frm_main.var_Fkt_Aufschreiben.Tongeschlecht = 0
        ElseIf rdb_moll.Checked Then
            frm_main.var_Fkt_Aufschreiben.Tongeschlecht = 1
        Else
            frm_main.var_Fkt_Aufschreiben.Tongeschlecht = 2
        End If

        'schwierigkeit checken
        If rdb_1.Checked Then
            frm_main.var_Fkt_Aufschreiben.Schwierigkeit = 0
        ElseIf rdb_2.Checked Then
            frm_main.var_Fkt_Aufschreiben.Schwierigkeit = 1
        Else
            frm_main.var_Fkt_Aufschreiben.Schwierigkeit = 2
        End If
        If chk_einstellungen_merken.Checked Then
            ' The index is stored so that loading can put it straight back into SelectedIndex.
            Put_Setting(6, "anzahl", cbo_anzahl_intervalle.SelectedIndex.ToString)
            Put_Setting(6, "tonart", frm_main.var_Fkt_Aufschreiben.Tongeschlecht.ToString)
            Put_Setting(6, "funktionen", frm_main.var_Fkt_Aufschreiben.Schwierigkeit.ToString)
        End If
        ' Both calls run only after all three fields of var_Fkt_Aufschreiben have been assigned.
        Restore_Panel_Locations()
        fkt_aufschreiben_vorbereiten()
        Me.Close()
    End Sub

    Private Sub frm_funktionen_aufschreiben_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim erg As String



        'Übersetzung
        Me.Text = Übersetzen(132)
        GroupBox3.Text = Übersetzen(41)
        Label1.Text = Übersetzen(71)
        GroupBox1.Text = Übersetzen(91)
        rdb_moll.Text = Übersetzen(92)
        rdb_beides.Text = Übersetzen(93)
        rdb_dur.Text = Übersetzen(39)
        GroupBox2.Text = Übersetzen(133)
        rdb_1.Text = Übersetzen(134)
        rdb_2.Text = Übersetzen(135)
        rdb_3.Text = Übersetzen(136)
        chk_einstellungen_merken.Text = Übersetzen(18)
        btn_starten.Text = Übersetzen(30)

        'Zentrieren
        Me.Location = New Point(frm_main.Location.X + ((frm_main.Width - Me.Width) \ 2), frm_main.Location.Y + ((frm_main.Height - Me.Height) \ 2))

        'Einstellungen anzeigen und auswählen
        If Get_Setting(6, "anzahl") = "fehler" Then
            cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            cbo_anzahl_intervalle.SelectedIndex = CInt(Val(Get_Setting(6, "anzahl")))
        End If

        erg = Get_Setting(6, "tonart")
        ' Both the "fehler" result and "2" select both modes; any other string leaves the designer
        ' default.
        If erg = "fehler" Then
            rdb_beides.Checked = True
        ElseIf erg = "0" Then
            rdb_dur.Checked = True
        ElseIf erg = "1" Then
            rdb_moll.Checked = True
        ElseIf erg = "2" Then
            rdb_beides.Checked = True
        End If

        erg = Get_Setting(6, "funktionen")
        ' Both "fehler" and "0" select the first difficulty level.
        If erg = "fehler" Then
            rdb_1.Checked = True
        ElseIf erg = "0" Then
            rdb_1.Checked = True
        ElseIf erg = "1" Then
            rdb_2.Checked = True
        ElseIf erg = "2" Then
            rdb_3.Checked = True
        End If
    End Sub
End Class
