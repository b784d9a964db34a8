Public Class frm_akk_aufschreiben
    Private Sub btn_starten_Click(sender As System.Object, e As System.EventArgs) Handles btn_starten.Click
        ' Starting without any checked chord only shows a notice and leaves frm_main's previous
        ' selection untouched.
        If Me.lst_akkorde.CheckedItems.Count = 0 Then
            MsgBox(Übersetzen(217), vbInformation)
            Exit Sub
        Else

            ' A fresh Collection replaces the previous chord selection, so only the chords checked
            ' now are passed on.
            frm_main.var_Akk_Aufschreiben.Auswahl = New Collection
            frm_main.var_Akk_Aufschreiben.Anzahl = Val(Me.cbo_anzahl_intervalle.SelectedItem)


            Dim i As Integer = 0
            For i = 0 To Me.lst_akkorde.CheckedItems.Count - 1
                ' Each checked entry is stored as a chord suffix: "moll" becomes "m", "dur"
                ' becomes an empty suffix, and any other entry keeps its displayed text.
                If Me.lst_akkorde.CheckedItems.Item(i).ToString = "moll" Then
                    frm_main.var_Akk_Aufschreiben.Auswahl.Add("m")
                ElseIf Me.lst_akkorde.CheckedItems.Item(i).ToString = "dur" Then
                    frm_main.var_Akk_Aufschreiben.Auswahl.Add("")
                Else
                    frm_main.var_Akk_Aufschreiben.Auswahl.Add(Me.lst_akkorde.CheckedItems.Item(i).ToString)
                End If
            Next

            Restore_Panel_Locations()

            'Werte in XML speichern
            If Me.chk_einstellungen_merken.Checked Then
                ' The combo index is saved, not the shown value, because the Load handler restores
                ' it through SelectedIndex.
                Put_Setting(10, "anzahl", Me.cbo_anzahl_intervalle.SelectedIndex.ToString)

                'Akkorde zugriffsfertig machen und in XML speichern
                i = 0
                Dim akkorde As String = ""
                ' Checked positions are joined as a list, for example items 0, 2 and 5 give
                ' "0,2,5," and the next step trims the last comma to "0,2,5".
                For i = 0 To Me.lst_akkorde.CheckedIndices.Count - 1
                    akkorde = akkorde & Me.lst_akkorde.CheckedIndices.Item(i).ToString & ","
                Next
                If akkorde.Length > 0 Then akkorde = Mid(akkorde, 1, Len(akkorde) - 1)
                Put_Setting(10, "akkorde", akkorde)
            End If

            ' Auswahl and Anzahl are already set on frm_main, so the form can close before
            ' akk_aufschreiben_vorbereiten runs.
            Me.Close()

            akk_aufschreiben_vorbereiten()

        End If
    End Sub

    Private Sub btn_alle_auswählen_Click(sender As System.Object, e As System.EventArgs) Handles btn_alle_auswählen.Click
        Dim i As Integer = 0
        For i = 0 To Me.lst_akkorde.Items.Count - 1
            ' Setting each item checked also updates CheckedItems, which btn_starten_Click reads.
            Me.lst_akkorde.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub cbo_anzahl_intervalle_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_anzahl_intervalle.SelectedIndexChanged

    End Sub

    Private Sub lst_akkorde_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_akkorde.SelectedIndexChanged

    End Sub

    Private Sub chk_einstellungen_merken_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_einstellungen_merken.CheckedChanged

    End Sub

    Private Sub frm_akk_aufschreiben_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = Übersetzen(218) : Me.GroupBox1.Text = Übersetzen(41) : Me.Label1.Text = Übersetzen(71) : Me.GroupBox2.Text = Übersetzen(214)
        Me.btn_alle_auswählen.Text = Übersetzen(106) : Me.chk_einstellungen_merken.Text = Übersetzen(18) : Me.btn_starten.Text = Übersetzen(30)

        'Einstellungen laden
        If Get_Setting(10, "anzahl") = "fehler" Then
            ' "fehler" means no stored value, so the fifth entry is used as the default.
            Me.cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            Me.cbo_anzahl_intervalle.SelectedIndex = Val(Get_Setting(10, "anzahl"))
        End If

        'Akkorde laden
        Dim var_akkorde_gespeichert As String = Trim(Get_Setting(10, "akkorde"))
        ' ClearSelected only removes highlighting; check marks are not cleared here.
        Me.lst_akkorde.ClearSelected()
        If var_akkorde_gespeichert.Length > 0 And Not var_akkorde_gespeichert = "fehler" Then
            Dim i As Integer
            Dim var_akkorde() As String = var_akkorde_gespeichert.Split(",")
            For i = 0 To var_akkorde.Length - 1
                ' Each stored token is read back as a list index, so it only fits if the list
                ' order matches the order at saving time.
                Me.lst_akkorde.SetItemChecked(Val(var_akkorde(i)), True)
            Next
        End If
    End Sub
End Class
