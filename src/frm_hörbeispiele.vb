Imports Toub.Sound.Midi

Public Class frm_hörbeispiele
    ''' <summary>
    ''' Val reads only leading digits, so empty or non-numeric pause text counts as 0 and is
    ''' rejected.
    ''' </summary>
    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        'Nur starten, wenn die Pause nicht unter 10 Sekunden liegt
        If Val(txt_pause.Text) < 10 Then
            MsgBox(Übersetzen(131), MsgBoxStyle.Information)
        Else
            'Zuweisungen der Werte in das Var_Hörbeispiele
            frm_main.btn_drucken.Visible = False
            ' The combo items "1" to "4" give a count of 1 to 4, while the saved setting is the
            ' index; for example, "3" is index 2.
            frm_main.var_Hörbeispiele.Anzahl = CInt(Val(cbo_anzahl_intervalle.SelectedItem))
            frm_main.var_Hörbeispiele.Pause = CInt(Val(txt_pause.Text))

            Restore_Panel_Locations()

            'Fenster schliessen und Liste der Intervalle aufbauen
            Me.Close()

            ' This runs only after Anzahl and Pause are assigned above.
            Hörbeispiele_Vorbereiten()

            'Falls angeklickt, die vorgenommenen Einstellungen für das nächste
            'Mal speichern.
            If chk_einstellungen_merken.Checked Then
                Put_Setting(18, "anzahl", cbo_anzahl_intervalle.SelectedIndex.ToString)
                Put_Setting(18, "pause", txt_pause.Text)
            End If

            frm_main.btn_drucken.Visible = False
            frm_main.ToolStripSeparator5.Visible = False
        End If
    End Sub

    Private Sub frm_hörbeispiele_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Controls entsprechen der Sprache anpassen
        Me.Text = Übersetzen(129)
        Me.GroupBox2.Text = Übersetzen(41)
        Me.Label4.Text = Übersetzen(130)
        Me.Label2.Text = Übersetzen(42)
        Me.Label3.Text = Übersetzen(43)
        Me.chk_einstellungen_merken.Text = Übersetzen(18)
        Me.btn_starten.Text = Übersetzen(30)

        'Die gespeicherten Einstellungen aufrufen
        'Retrieves the actual value of the "anzahl intervalle" setting
        Dim anz As String = Get_Setting(18, "anzahl")

        'Checks whether the setting is saved or not. If not, a default value will be set,
        'otherwise the stored value will be adopted
        If anz = "fehler" Then
            ' With nothing saved, index 1 selects two plays.
            Me.cbo_anzahl_intervalle.SelectedIndex = 1
        Else
            ' The stored value is an index, and anything outside 0 to 3 makes SelectedIndex throw.
            Me.cbo_anzahl_intervalle.SelectedIndex = CInt(Val(Get_Setting(18, "anzahl")))
        End If

        'Retrieves the actual value of the "pause" setting
        Dim pause As String = Get_Setting(18, "pause")

        'Checks whether the setting is saved or not. If not, a default value will be set,
        'otherwise the stored value will be adopted
        If pause = "fehler" Then
            ' The default of 30 seconds replaces the designer's 10.
            Me.txt_pause.Text = "30"
        Else
            Me.txt_pause.Text = Get_Setting(18, "pause")
        End If

    End Sub

End Class
