''' <summary>
''' Collects the settings for an exercise and hands them to frm_main. On load it sets translated
''' captions, centres itself over frm_main and restores remembered choices from settings section 8.
''' Those choices are a list count, ten numbered checkboxes and one of three radio modes. On start
''' it checks the input and fills frm_main.var_Int_Aufschreiben. If asked, it saves the choices
''' under the keys "anzahl", "auswahl" and "rein", whose formats the Load handler must parse back.
''' Finally it restores panel locations, closes itself and calls Int_Aufschreiben_Vorbereiten, in
''' that order.
''' </summary>
Public Class frm_int_aufschreiben

    Private Sub frm_int_aufschreiben_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Übersetzen(120)
        GroupBox1.Text = Übersetzen(41)
        Label1.Text = Übersetzen(71)
        GroupBox2.Text = Übersetzen(95)
        int_1.Text = Übersetzen(96)
        int_2.Text = Übersetzen(97)
        int_3.Text = Übersetzen(98)
        int_4.Text = Übersetzen(99)
        int_5.Text = Übersetzen(100)
        int_6.Text = Übersetzen(101)
        int_7.Text = Übersetzen(102)
        int_8.Text = Übersetzen(103)
        int_9.Text = Übersetzen(104)
        int_10.Text = Übersetzen(105)
        btn_alle_auswählen.Text = Übersetzen(106)
        rdb_reine_intervalle.Text = Übersetzen(107)
        rdb_alle_intervalle.Text = Übersetzen(108)
        RadioButton1.Text = Übersetzen(121)
        chk_einstellungen_merken.Text = Übersetzen(18)
        btn_starten.Text = Übersetzen(30)

        ' Integer division centres the form; for example, a main width of 800 and a dialog width
        ' of 400 give an X offset of 200.
        Me.Location = New Point(frm_main.Location.X + ((frm_main.Width - Me.Width) \ 2), frm_main.Location.Y + ((frm_main.Height - Me.Height) \ 2))
        ' A "fehler" result is treated as no saved value, and the combo falls back to index 4, its
        ' fifth item.
        If Get_Setting(8, "anzahl") = "fehler" Then
            cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            ' The stored value is the combo index written by btn_starten_Click, not the item text,
            ' so Val("2") selects the third item.
            cbo_anzahl_intervalle.SelectedIndex = Val(Get_Setting(8, "anzahl"))
        End If

        If Get_Setting(8, "auswahl") = "fehler" Then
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
        Else

            ' The saved list holds 1-based box numbers: "2,5" ticks int_2 and int_5. Entries
            ' outside 1 to 10 are ignored, and boxes not listed are left as they are.
            Dim Strr() As String = Get_Setting(8, "auswahl").Split(",")
            Dim i As Integer = 0
            If Strr.Length() > 0 Then
                For i = 0 To Strr.Length() - 1
                    If Strr(i) = "1" Then int_1.Checked = True
                    If Strr(i) = "2" Then int_2.Checked = True
                    If Strr(i) = "3" Then int_3.Checked = True
                    If Strr(i) = "4" Then int_4.Checked = True
                    If Strr(i) = "5" Then int_5.Checked = True
                    If Strr(i) = "6" Then int_6.Checked = True
                    If Strr(i) = "7" Then int_7.Checked = True
                    If Strr(i) = "8" Then int_8.Checked = True
                    If Strr(i) = "9" Then int_9.Checked = True
                    If Strr(i) = "10" Then int_10.Checked = True
                Next
            End If
        End If

        ' A missing value or 0 selects the first mode and 1 the second. Any other value, including
        ' the 2 saved for the third mode, selects RadioButton1.
        If Get_Setting(8, "rein") = "fehler" Then
            rdb_reine_intervalle.Checked = True

        ElseIf Get_Setting(8, "rein") = "0" Then
            rdb_reine_intervalle.Checked = True

        ElseIf Get_Setting(8, "rein") = "1" Then
            rdb_alle_intervalle.Checked = True

        Else
            RadioButton1.Checked = True
        End If
    End Sub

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
    End Sub

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click

        ' An index of -1 means no count was chosen, so the dialog stays open after the message.
        If Me.cbo_anzahl_intervalle.SelectedIndex = -1 Then
            MsgBox(Übersetzen(122), MsgBoxStyle.Information, "Intervalldiktat")
            Exit Sub
        End If
        ' The count comes from the leading number of the item text, while the saved setting keeps
        ' the index instead.
        frm_main.var_Int_Aufschreiben.Anzahl = Val(Me.cbo_anzahl_intervalle.SelectedItem)

        ' These Art codes 0, 1 and 2 are the same values later saved under "rein".
        If rdb_reine_intervalle.Checked = True Then
            frm_main.var_Int_Aufschreiben.Art = 0
        ElseIf rdb_alle_intervalle.Checked = True Then
            frm_main.var_Int_Aufschreiben.Art = 1
        Else
            frm_main.var_Int_Aufschreiben.Art = 2
        End If
        ' A fresh Collection replaces any earlier selection. Its indices are 0-based, from int_1
        ' as 0 to int_10 as 9, unlike the 1-based saved list.
        frm_main.var_Int_Aufschreiben.Auswahl = New Collection
        If int_1.Checked = True Then frm_main.var_Int_Aufschreiben.Auswahl.Add(0)
        If int_2.Checked = True Then frm_main.var_Int_Aufschreiben.Auswahl.Add(1)
        If int_3.Checked = True Then frm_main.var_Int_Aufschreiben.Auswahl.Add(2)
        If int_4.Checked = True Then frm_main.var_Int_Aufschreiben.Auswahl.Add(3)
        If int_5.Checked = True Then frm_main.var_Int_Aufschreiben.Auswahl.Add(4)
        If int_6.Checked = True Then frm_main.var_Int_Aufschreiben.Auswahl.Add(5)
        If int_7.Checked = True Then frm_main.var_Int_Aufschreiben.Auswahl.Add(6)
        If int_8.Checked = True Then frm_main.var_Int_Aufschreiben.Auswahl.Add(7)
        If int_9.Checked = True Then frm_main.var_Int_Aufschreiben.Auswahl.Add(8)
        If int_10.Checked = True Then frm_main.var_Int_Aufschreiben.Auswahl.Add(9)

        ' At least one box must be ticked. Anzahl and Art are already written to frm_main before
        ' this check can exit.
        If frm_main.var_Int_Aufschreiben.Auswahl.Count() = 0 Then
            MsgBox(Übersetzen(123), MsgBoxStyle.Information, Übersetzen(120))
            Exit Sub
        End If

        If chk_einstellungen_merken.Checked = True Then
            ' The index is saved so that Load can assign SelectedIndex directly.
            Put_Setting(8, "anzahl", cbo_anzahl_intervalle.SelectedIndex)
            Dim gespeichert As String = ""
            If int_1.Checked = True Then gespeichert = gespeichert & "1" & ","
            If int_2.Checked = True Then gespeichert = gespeichert & "2" & ","
            If int_3.Checked = True Then gespeichert = gespeichert & "3" & ","
            If int_4.Checked = True Then gespeichert = gespeichert & "4" & ","
            If int_5.Checked = True Then gespeichert = gespeichert & "5" & ","
            If int_6.Checked = True Then gespeichert = gespeichert & "6" & ","
            If int_7.Checked = True Then gespeichert = gespeichert & "7" & ","
            If int_8.Checked = True Then gespeichert = gespeichert & "8" & ","
            If int_9.Checked = True Then gespeichert = gespeichert & "9" & ","
            If int_10.Checked = True Then gespeichert = gespeichert & "10" & ","
            ' This drops the trailing comma, turning "2,5," into "2,5". The empty case cannot
            ' reach here, because the count check above has already returned.
            If Len(gespeichert) > 0 Then
                gespeichert = Mid(gespeichert, 1, Len(gespeichert) - 1)
            End If
            Put_Setting(8, "auswahl", gespeichert)
            Put_Setting(8, "rein", frm_main.var_Int_Aufschreiben.Art.ToString)
        End If

        ' This is reached only after all checks have passed, with var_Int_Aufschreiben fully
        ' filled.
        Restore_Panel_Locations()
        Me.Close()
        Int_Aufschreiben_Vorbereiten()
    End Sub

End Class
