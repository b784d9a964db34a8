''' <summary>
''' Dialog for cadence practice options: on load it sets translated captions and restores its radio
''' choices from settings group 11, and on start it writes the choices into frm_main.var_Kadenz,
''' optionally saves them, closes, then calls Kadenz_Vorbereiten.
''' </summary>
Public Class frm_kadenzen

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        ' Umfang is 0 for cbo_normal and 1 for any other choice.
        If cbo_normal.Checked = True Then frm_main.var_Kadenz.Umfang = 0 Else frm_main.var_Kadenz.Umfang = 1
        ' VZ_Maximum is 2 for cbo_leicht and 7 otherwise; on load a saved "2" selects cbo_leicht
        ' again.
        If cbo_leicht.Checked = True Then frm_main.var_Kadenz.VZ_Maximum = 2 Else frm_main.var_Kadenz.VZ_Maximum = 7
        If cbo_dur.Checked Then
            frm_main.var_Kadenz.Geschlecht = 0
        ElseIf cbo_moll.Checked Then
            frm_main.var_Kadenz.Geschlecht = 1
        Else
            ' With neither cbo_dur nor cbo_moll checked, Geschlecht is 2, which load maps back to
            ' cbo_beliebig.
            frm_main.var_Kadenz.Geschlecht = 2
        End If
        Restore_Panel_Locations()
        ' The handler keeps running after Close, so saving and Kadenz_Vorbereiten still happen.
        Me.Close()

        If chk_einstellungen_merken.Checked Then
            ' Values are stored as their ToString text, for example "0", "2" or "7", which load
            ' compares against.
            Put_Setting(11, "umfang", frm_main.var_Kadenz.Umfang.ToString)
            Put_Setting(11, "vz", frm_main.var_Kadenz.VZ_Maximum.ToString)
            Put_Setting(11, "ges", frm_main.var_Kadenz.Geschlecht.ToString)
        End If

        'Funktion zum Vorbereiten des Übens starten
        Kadenz_Vorbereiten()

    End Sub

    Private Sub frm_kadenzen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Language
        Me.Text = Übersetzen(87)
        Me.GroupBox1.Text = Übersetzen(90)
        Me.cbo_normal.Text = Übersetzen(88)
        Me.cbo_erweitert.Text = Übersetzen(89)
        Me.GroupBox2.Text = Übersetzen(13)
        Me.cbo_leicht.Text = Übersetzen(16)
        Me.cbo_schwer.Text = Übersetzen(22)
        Me.GroupBox3.Text = Übersetzen(91)
        Me.cbo_dur.Text = Übersetzen(39)
        Me.cbo_moll.Text = Übersetzen(92)
        Me.cbo_beliebig.Text = Übersetzen(93)
        Me.chk_einstellungen_merken.Text = Übersetzen(18)
        Me.btn_starten.Text = Übersetzen(30)

        'previous values
        If Get_Setting(11, "umfang") = "fehler" Then
            ' A "fehler" result gives the same choice as a saved "0"; any other value selects
            ' cbo_erweitert.
            cbo_normal.Checked = True
        ElseIf Get_Setting(11, "umfang") = "0" Then
            cbo_normal.Checked = True
        Else
            cbo_erweitert.Checked = True
        End If
        If Get_Setting(11, "vz") = "fehler" Then
            cbo_leicht.Checked = True
        ElseIf Get_Setting(11, "vz") = "2" Then
            cbo_leicht.Checked = True
        Else
            cbo_schwer.Checked = True
        End If
        If Get_Setting(11, "ges") = "fehler" Then
            ' A "fehler" result or any value other than "0" or "1" selects cbo_beliebig.
            cbo_beliebig.Checked = True
        ElseIf Get_Setting(11, "ges") = "0" Then
            cbo_dur.Checked = True
        ElseIf Get_Setting(11, "ges") = "1" Then
            cbo_moll.Checked = True
        Else
            cbo_beliebig.Checked = True
        End If
    End Sub
End Class
