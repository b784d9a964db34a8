''' <summary>
''' Configures a practice run: on load it fills control captions from Übersetzen, centres itself
''' over frm_main and restores earlier choices from settings section 5, and on start it copies the
''' choices into frm_main.var_Fkt_Ablesen, optionally saves them, calls fkt_ablesen_vorbereiten and
''' closes. The shared var_Fkt_Ablesen object carries the choices from this form to the preparation
''' step.
''' </summary>
Public Class frm_funktionen_ablesen

    Private Sub frm_funktionen_ablesen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Übersetzen(137)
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
        GroupBox4.Text = Übersetzen(138)
        rdb_fb1.Text = Übersetzen(139)
        rdb_fb2.Text = Übersetzen(140)
        ' Integer division splits the size difference evenly, so the form's centre matches
        ' frm_main's centre; a smaller form gives a positive offset from frm_main's corner.
        Me.Location = New Point(frm_main.Location.X + (frm_main.Width - Me.Width) \ 2, frm_main.Location.Y + (frm_main.Height - Me.Height) \ 2)

        Dim str_auslesen As String

        ' A "fehler" result is treated as no stored value and selects index 4 as the default.
        If Get_Setting(5, "anzahl") = "fehler" Then
            cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            ' The stored text is read as a list index, matching how the click handler saves it.
            cbo_anzahl_intervalle.SelectedIndex = Val(Get_Setting(5, "anzahl"))
        End If
        ' Stored text other than "fehler", "0", "1" or "2" leaves the radio buttons in their
        ' current state.
        str_auslesen = Get_Setting(5, "tonart")
        If str_auslesen = "fehler" Then
            rdb_beides.Checked = True
        ElseIf str_auslesen = "0" Then
            rdb_dur.Checked = True
        ElseIf str_auslesen = "1" Then
            rdb_moll.Checked = True
        ElseIf str_auslesen = "2" Then
            rdb_beides.Checked = True
        End If

        str_auslesen = Get_Setting(5, "funktionen")
        If str_auslesen = "fehler" Then
            rdb_1.Checked = True
        ElseIf str_auslesen = "0" Then
            rdb_1.Checked = True
        ElseIf str_auslesen = "1" Then
            rdb_2.Checked = True
        ElseIf str_auslesen = "2" Then
            rdb_3.Checked = True
        End If

        str_auslesen = Get_Setting(5, "anordnung")
        If str_auslesen = "fehler" Then
            rdb_fb1.Checked = True
        ElseIf str_auslesen = "0" Then
            rdb_fb1.Checked = True
        ElseIf str_auslesen = "1" Then
            rdb_fb2.Checked = True
        End If

    End Sub

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click

        ' The count comes from the selected item's text, not its index; Val reads the leading
        ' number, so an item "10" gives 10.
        frm_main.var_Fkt_Ablesen.Anzahl = Val(cbo_anzahl_intervalle.SelectedItem)
        If rdb_dur.Checked = True Then
            frm_main.var_Fkt_Ablesen.Tongeschlecht = eigenschaft_tongeschlecht.Dur
        ElseIf rdb_moll.Checked = True Then
            frm_main.var_Fkt_Ablesen.Tongeschlecht = eigenschaft_tongeschlecht.Moll
        Else
            ' The Else branch also covers the case where neither Dur nor Moll is checked.
            frm_main.var_Fkt_Ablesen.Tongeschlecht = eigenschaft_tongeschlecht.Dur_Moll
        End If

        If rdb_1.Checked = True Then
            frm_main.var_Fkt_Ablesen.Schwierigkeit = eigenschaft_erschwernis.Funktion_1
        ElseIf rdb_2.Checked = True Then
            frm_main.var_Fkt_Ablesen.Schwierigkeit = eigenschaft_erschwernis.Funktion_2
        Else
            frm_main.var_Fkt_Ablesen.Schwierigkeit = eigenschaft_erschwernis.funktion_3
        End If

        If rdb_fb1.Checked Then
            frm_main.var_Fkt_Ablesen.Anordnung = eigenschaft_anordnung.Funktionsbezeichnung
        Else
            frm_main.var_Fkt_Ablesen.Anordnung = eigenschaft_anordnung.Funktionsbezeichnung_Basston
        End If

        Restore_Panel_Locations()

        If chk_einstellungen_merken.Checked Then
            ' The index is stored rather than the count, because Load restores the selection by
            ' SelectedIndex.
            Put_Setting(5, "anzahl", cbo_anzahl_intervalle.SelectedIndex.ToString())
            Put_Setting(5, "tonart", frm_main.var_Fkt_Ablesen.Tongeschlecht.ToString())
            Put_Setting(5, "funktionen", frm_main.var_Fkt_Ablesen.Schwierigkeit.ToString())
            Put_Setting(5, "anordnung", frm_main.var_Fkt_Ablesen.Anordnung.ToString())
        End If

        ' var_Fkt_Ablesen is fully set by this point, before preparation runs and the form closes.
        fkt_ablesen_vorbereiten()
        Me.Close()
    End Sub

    Private Sub cbo_anzahl_intervalle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_anzahl_intervalle.SelectedIndexChanged

    End Sub
End Class
