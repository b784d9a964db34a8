''' <summary>
''' Dialog that collects an interval count and one of four key codes, writes both into
''' frm_main.var_Noten_Ablesen, optionally saves them in settings group 14, closes itself and then
''' calls Noten_aufschreiben_vorbereiten. On load it sets every caption from Übersetzen and restores
''' the saved choices.
''' </summary>
Public Class frm_noten_aufschreiben

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        ' Anzahl takes the selected item's value, but the saved setting is the SelectedIndex,
        ' which Load restores directly.
        frm_main.var_Noten_Ablesen.Anzahl = CInt(cbo_anzahl_intervalle.SelectedItem)
        ' Key codes: RadioButton1 is 0, RadioButton4 is 1, RadioButton2 is 2, and anything else
        ' (RadioButton3) is 3. Load reverses this mapping.
        If RadioButton1.Checked = True Then
            frm_main.var_Noten_Ablesen.Schlüssel = 0
        ElseIf RadioButton4.Checked = True Then
            frm_main.var_Noten_Ablesen.Schlüssel = 1
        ElseIf RadioButton2.Checked = True Then
            frm_main.var_Noten_Ablesen.Schlüssel = 2
        Else
            frm_main.var_Noten_Ablesen.Schlüssel = 3
        End If

        Restore_Panel_Locations()

        If chk_einstellungen_merken.Checked = True Then
            Put_Setting(14, "anzahl", cbo_anzahl_intervalle.SelectedIndex.ToString)
            Put_Setting(14, "key", frm_main.var_Noten_Ablesen.Schlüssel.ToString)
        End If
        Me.Close()
        Noten_aufschreiben_vorbereiten()
    End Sub

    Private Sub frm_noten_aufschreiben_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Übersetzen(70)
        GroupBox2.Text = Übersetzen(41)
        Label1.Text = Übersetzen(71)
        GroupBox1.Text = Übersetzen(72)
        RadioButton1.Text = Übersetzen(73)
        RadioButton4.Text = Übersetzen(74)
        RadioButton2.Text = Übersetzen(75)
        RadioButton3.Text = Übersetzen(76)

        chk_einstellungen_merken.Text = Übersetzen(18)
        btn_starten.Text = Übersetzen(30)

        If Get_Setting(14, "anzahl") = "fehler" Then
            ' When the "anzahl" lookup returns "fehler", index 4 is the default.
            cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            cbo_anzahl_intervalle.SelectedIndex = CInt(Val(Get_Setting(14, "anzahl")))
        End If

        If Get_Setting(14, "key") = "fehler" Then
            RadioButton1.Checked = True
        ElseIf Get_Setting(14, "key") = "0" Then
            RadioButton1.Checked = True
        ElseIf Get_Setting(14, "key") = "1" Then
            RadioButton4.Checked = True
        ElseIf Get_Setting(14, "key") = "2" Then
            RadioButton2.Checked = True
        Else
            RadioButton3.Checked = True
        End If
    End Sub

End Class
