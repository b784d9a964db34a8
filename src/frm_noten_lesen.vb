''' <summary>
''' Copies the chosen interval count and clef code into frm_main.var_Noten_Ablesen, optionally saves
''' both under settings group 13, then closes and calls Noten_Ablesen_Vorbereiten. On load it sets
''' translated captions and restores the saved choices, using index 4 and RadioButton1 whenever a
''' setting reads "fehler".
''' </summary>
Public Class frm_noten_lesen
    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        frm_main.var_Noten_Ablesen.Anzahl = CInt(cbo_anzahl_intervalle.SelectedItem)


        ' Codes follow the order RadioButton1, RadioButton4, RadioButton2 for 0 to 2, and any
        ' other state, including RadioButton3, gives 3.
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
            ' The index, not the item text, is stored, so Load can restore it directly through
            ' SelectedIndex.
            Put_Setting(13, "anzahl", cbo_anzahl_intervalle.SelectedIndex.ToString)
            Put_Setting(13, "key", frm_main.var_Noten_Ablesen.Schlüssel.ToString)
        End If

        Me.Close()
        ' This runs after Close, using the values already written to var_Noten_Ablesen above.
        Noten_Ablesen_Vorbereiten()
    End Sub

    Private Sub frm_noten_lesen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = Übersetzen(77)
        GroupBox2.Text = Übersetzen(41)
        Label1.Text = Übersetzen(71)
        GroupBox1.Text = Übersetzen(72)
        RadioButton1.Text = Übersetzen(73)
        RadioButton4.Text = Übersetzen(74)
        RadioButton2.Text = Übersetzen(75)
        RadioButton3.Text = Übersetzen(76)
        chk_einstellungen_merken.Text = Übersetzen(18)
        btn_starten.Text = Übersetzen(30)


        If Get_Setting(13, "anzahl") = "fehler" Then
            cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            ' Val yields 0 for non-numeric text, so a stored "x" selects the first entry.
            cbo_anzahl_intervalle.SelectedIndex = CInt(Val(Get_Setting(13, "anzahl")))
        End If

        If Get_Setting(13, "key") = "fehler" Then
            RadioButton1.Checked = True
        ElseIf Get_Setting(13, "key") = "0" Then 'violin
            RadioButton1.Checked = True

        ElseIf Get_Setting(13, "key") = "1" Then 'alt
            RadioButton4.Checked = True

        ElseIf Get_Setting(13, "key") = "2" Then 'tenor
            RadioButton2.Checked = True
        Else 'bass
            RadioButton3.Checked = True
        End If


    End Sub
End Class
