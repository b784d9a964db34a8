''' <summary>
''' Dialog that configures and launches a melody exercise on frm_main. On load it puts translated
''' captions on the controls, centers itself over frm_main and restores the last choices from
''' settings group 4. Where Get_Setting returns "fehler" it uses a default instead. Choosing a mode
''' or a difficulty fills a text box and labels with translated text. The start button later reads
''' that shown text back into frm_main.var_Melodie, so the change handlers must run before starting.
''' Starting checks the pause, fills var_Melodie, saves settings if asked, closes the dialog and
''' then calls mel_Vorbereiten.
''' </summary>
Public Class frm_melodie

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub frm_melodie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Um korrekte Werte sicherzustellen mal schnell durchgehn
        Dim tempInt As Integer
        ' Setting the index to -1 and back makes SelectedIndexChanged fire even when the index is
        ' unchanged, so the mode text and the difficulty labels get filled from the designer's
        ' selection before any saved value is applied.
        tempInt = cbo_schwierigkeit.SelectedIndex
        cbo_schwierigkeit.SelectedIndex = -1
        cbo_schwierigkeit.SelectedIndex = tempInt
        tempInt = cbo_modus.SelectedIndex
        cbo_modus.SelectedIndex = -1
        cbo_modus.SelectedIndex = tempInt

        chk_Kadenz.Text = Übersetzen(573)

        GroupBox1.Text = Übersetzen(41)
        Me.Text = Übersetzen(78)

        Label2.Text = Übersetzen(42)
        Label3.Text = Übersetzen(43)
        Label1.Text = Übersetzen(44) ' LABEL "TAKT:" verkürzt!
        GroupBox2.Text = Übersetzen(13) ' "Schwierigkeit"
        Label4.Text = Übersetzen(45)
        Label6.Text = Übersetzen(47)
        Label9.Text = Übersetzen(48)
        GroupBox3.Text = Übersetzen(49)
        Label12.Text = Übersetzen(50)
        chk_vorzählen.Text = Übersetzen(51)
        Label5.Text = Übersetzen(46)
        chk_einstellungen_merken.Text = Übersetzen(18)
        btn_starten.Text = Übersetzen(30)
        ' Item 0 of cbo_taktart is the entry the start button treats as "pick the meter at
        ' random", so only its caption is translated here.
        cbo_taktart.Items.Item(0) = Übersetzen(66)
        cbo_modus.Items.Item(0) = Übersetzen(67)
        cbo_modus.Items.Item(1) = Übersetzen(68)
        cbo_modus.Items.Item(2) = Übersetzen(69)
        GroupBox4.Text = Übersetzen(79) ' "Tonalität" als Groupboxlabel
        Label8.Text = Übersetzen(79) ' " Tonalität" als Labeltext
        ' combobox mit Übersetzung befüllen
        cbo_tonalität.Items.Item(0) = Übersetzen(80)
        cbo_tonalität.Items.Item(1) = Übersetzen(81)
        'Label11
        Label11.Text = Übersetzen(82)

        ' Integer division keeps the centering whole, e.g. frm_main 800 wide and this form 400
        ' wide gives X = frm_main.X + 200.
        Me.Location = New Point(frm_main.Location.X + ((frm_main.Width - Me.Width) \ 2), frm_main.Location.Y + ((frm_main.Height - Me.Height) \ 2))

        ' Speicherinfos holen und anwenden
        If Get_Setting(4, "pause") = "fehler" Then
            txt_pause.Text = "30"
        Else
            txt_pause.Text = Get_Setting(4, "pause")
        End If

        If Get_Setting(4, "takt") = "fehler" Then
            cbo_taktart.SelectedIndex = 1
        Else
            ' The meter is stored as an index string by the start button, and Val turns it back
            ' into a number, e.g. "2" selects the third item.
            cbo_taktart.SelectedIndex = Val(Get_Setting(4, "takt"))
        End If

        If Get_Setting(4, "schwierigkeit") = "fehler" Then
            cbo_schwierigkeit.SelectedIndex = 0
        Else
            cbo_schwierigkeit.SelectedIndex = Val(Get_Setting(4, "schwierigkeit"))
        End If

        If Get_Setting(4, "modus") = "fehler" Then
            cbo_modus.SelectedIndex = 0
        Else
            cbo_modus.SelectedIndex = Val(Get_Setting(4, "modus"))
        End If

        If Get_Setting(4, "vz") = "fehler" Then
            chk_vorzählen.Checked = True
        Else
            ' Checked.ToString stores "True" or "False", which CBool reads back.
            chk_vorzählen.Checked = CBool(Get_Setting(4, "vz"))
        End If

        If Get_Setting(4, "cad") = "fehler" Then
            chk_Kadenz.Checked = True
        Else
            chk_Kadenz.Checked = CBool(Get_Setting(4, "cad"))
        End If

        If Get_Setting(4, "tonalitaet") = "fehler" Then
            cbo_tonalität.SelectedIndex = 0
        Else
            cbo_tonalität.SelectedIndex = Val(Get_Setting(4, "tonalitaet"))
        End If

    End Sub

    Private Sub cbo_modus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_modus.SelectedIndexChanged
        ' Any other index, such as the -1 set briefly during load, clears the text. The start
        ' button then splits that empty text into a single empty order entry.
        If cbo_modus.SelectedIndex = 0 Then
            txt_modus_anzeige.Text = Übersetzen(63)
        ElseIf cbo_modus.SelectedIndex = 1 Then
            txt_modus_anzeige.Text = Übersetzen(64)
        ElseIf cbo_modus.SelectedIndex = 2 Then
            txt_modus_anzeige.Text = Übersetzen(65)
        Else
            txt_modus_anzeige.Text = ""
        End If
    End Sub

    Private Sub cbo_schwierigkeit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_schwierigkeit.SelectedIndexChanged
        ' This compares the item text, not the index. An item other than "1" to "10" leaves the
        ' three labels as they were, and the start button passes their text on unchanged.
        If cbo_schwierigkeit.SelectedItem = "1" Then
            lbl_notenwerte.Text = Übersetzen(54)
            lbl_sprünge.Text = Übersetzen(83)
            lbl_tempo.Text = Übersetzen(58)
        ElseIf cbo_schwierigkeit.SelectedItem = "2" Then
            lbl_notenwerte.Text = Übersetzen(54)
            lbl_sprünge.Text = Übersetzen(84)
            lbl_tempo.Text = Übersetzen(58)
        ElseIf cbo_schwierigkeit.SelectedItem = "3" Then
            lbl_notenwerte.Text = Übersetzen(54)
            lbl_sprünge.Text = Übersetzen(85)
            lbl_tempo.Text = Übersetzen(61)
        ElseIf cbo_schwierigkeit.SelectedItem = "4" Then
            lbl_notenwerte.Text = Übersetzen(55)
            lbl_sprünge.Text = Übersetzen(86)
            lbl_tempo.Text = Übersetzen(61)
        ElseIf cbo_schwierigkeit.SelectedItem = "5" Then
            lbl_notenwerte.Text = Übersetzen(55)
            lbl_sprünge.Text = Übersetzen(86)
            lbl_tempo.Text = Übersetzen(59)
        ElseIf cbo_schwierigkeit.SelectedItem = "6" Then
            lbl_notenwerte.Text = Übersetzen(56)
            lbl_sprünge.Text = Übersetzen(66)
            lbl_tempo.Text = Übersetzen(59)
        ElseIf cbo_schwierigkeit.SelectedItem = "7" Then
            lbl_notenwerte.Text = Übersetzen(56)
            lbl_sprünge.Text = Übersetzen(66)
            lbl_tempo.Text = Übersetzen(62)
        ElseIf cbo_schwierigkeit.SelectedItem = "8" Then
            lbl_notenwerte.Text = Übersetzen(57)
            lbl_sprünge.Text = Übersetzen(66)
            lbl_tempo.Text = Übersetzen(58)
        ElseIf cbo_schwierigkeit.SelectedItem = "9" Then
            lbl_notenwerte.Text = Übersetzen(57)
            lbl_sprünge.Text = Übersetzen(66)
            lbl_tempo.Text = Übersetzen(59)
        ElseIf cbo_schwierigkeit.SelectedItem = "10" Then
            lbl_notenwerte.Text = Übersetzen(57)
            lbl_sprünge.Text = Übersetzen(66)
            lbl_tempo.Text = Übersetzen(60)
        End If

    End Sub

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click

        Dim r As New Random
        Dim Temp_String() As String
        Dim i As Integer

        Randomize()

        With frm_main

            ' Parameter checken:
            If Val(txt_pause.Text) < 5 Then
                MsgBox(Übersetzen(52), MsgBoxStyle.Information, Me.Text)
                Exit Sub
            Else
                .var_Melodie.Pause = Val(txt_pause.Text)
            End If

            ' Schwierigkeitsgrad
            .var_Melodie.Schwierigkeitsgrad = Val(cbo_schwierigkeit.SelectedItem)

            ' Taktart
            If cbo_taktart.SelectedIndex = 0 Then
                ' The upper bound of Random.Next is exclusive, so the random meter is "3" or "4".
                .var_Melodie.Taktart = r.Next(3, 5).ToString
            Else
                ' Only the first character of the item text is kept, e.g. an item starting with
                ' "3" gives "3".
                .var_Melodie.Taktart = Mid(cbo_taktart.SelectedItem, 1, 1)
            End If

            .var_Melodie.Tonalität = cbo_tonalität.SelectedIndex

            ' A fresh Collection on each start keeps the order from an earlier run from carrying
            ' over.
            .var_Melodie.Reihenfolge = New Collection

            ' Vorzählen
            .var_Melodie.Vorzählen = chk_vorzählen.Checked

            ' The mode text is split at commas and each piece is trimmed, so "A, B" adds "A" then
            ' "B", in the order shown.
            Temp_String = txt_modus_anzeige.Text.Split(","c)
            For i = 0 To Temp_String.Length - 1
                .var_Melodie.Reihenfolge.Add(Trim(Temp_String(i)))
            Next

            ' Sprünge und Tempo
            .var_Melodie.Sprünge = lbl_sprünge.Text
            .var_Melodie.Tempo = lbl_tempo.Text

            Call Restore_Panel_Locations()

            ' Task number 4 is the same group number used here for Get_Setting and Put_Setting.
            .Aktuelle_AufgabenNr = 4

            ' Einstellungen Speichern, bevor Form geschlossen wird!!!
            If chk_einstellungen_merken.Checked Then
                ' Values are saved as index strings and "True"/"False", the forms that the load
                ' code reads back with Val and CBool.
                Put_Setting(4, "pause", txt_pause.Text)
                Put_Setting(4, "takt", cbo_taktart.SelectedIndex.ToString)
                Put_Setting(4, "tonalitaet", cbo_tonalität.SelectedIndex.ToString)
                Put_Setting(4, "schwierigkeit", cbo_schwierigkeit.SelectedIndex.ToString)
                Put_Setting(4, "modus", cbo_modus.SelectedIndex.ToString)
                Put_Setting(4, "vz", chk_vorzählen.Checked.ToString)
                Put_Setting(4, "cad", chk_Kadenz.Checked.ToString)
            End If

            ' The dialog closes before mel_Vorbereiten runs. Everything it needs has already been
            ' copied into frm_main.var_Melodie, which stays in place after this form is gone.
            Me.Close()

            Call mel_Vorbereiten()

        End With

    End Sub

End Class
