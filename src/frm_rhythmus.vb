''' <summary>
''' Collects the settings for a rhythm exercise, checks them and writes them into
''' frm_main.var_Rhythmus, optionally saving them under setting group 19, then closes and calls
''' Rhythmus_Vorbereiten. On load it sets captions from Übersetzen, makes the difficulty and mode
''' boxes raise their change events so the dependent labels and pattern box are filled, and restores
''' saved values, using defaults where Get_Setting returns "fehler". Picking a mode fills
''' txt_modus_anzeige with a comma-separated pattern that the start handler splits into Reihenfolge.
''' Picking a difficulty sets the note-value and tempo labels, and the tempo label text is what
''' becomes var_Rhythmus.Tempo.
''' </summary>
Public Class frm_rhythmus

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_modus_anzeige.TextChanged

    End Sub

    Private Sub frm_rhythmus_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        Dim zufall As New Random
        Randomize()

        With frm_main
            'ungültige Werte abfangen
            If Val(txt_pause.Text) < 5 Then
                MsgBox(Übersetzen(52), MsgBoxStyle.Information, Text)
                Exit Sub
            End If

            .var_Rhythmus.Pause = Val(txt_pause.Text)
            .var_Rhythmus.Schwierigkeitsgrad = Val(cbo_schwierigkeit.SelectedItem)

            If cbo_taktart.SelectedIndex = 0 Then
                ' Entry 0 is the random choice; Next excludes its upper bound, so the meter is "3"
                ' or "4".
                .var_Rhythmus.Taktart = zufall.Next(3, 5).ToString
            Else
                ' Only the first character of the item text is kept, so an item beginning with "3"
                ' gives "3".
                .var_Rhythmus.Taktart = Mid$(cbo_taktart.SelectedItem, 1, 1)
            End If

            ' A fresh Collection keeps entries from an earlier start from piling up.
            .var_Rhythmus.Reihenfolge = New Collection
            .var_Rhythmus.Vorzählen = chk_vorzählen.Checked

            ' For example "A, B,C" becomes "A", "B" and "C" after Trim; an empty box (custom mode)
            ' still yields one empty entry.
            Dim Pattern() As String = txt_modus_anzeige.Text.Split(CChar(","))          'splittet das Muster an den Kommata und schmeißt das zur Hilfsvariable Pattern
            For i = 0 To Pattern.Length - 1                                             'geht alle Elemente von Pattern durch
                .var_Rhythmus.Reihenfolge.Add(Trim(Pattern(i)))                         'und fügt die Einträge der Reihenfolge-Collection hinzu
            Next i

            ' The tempo is taken from the label text set by the difficulty handler, not from a
            ' separate value.
            .var_Rhythmus.Tempo = lbl_tempo.Text

            Restore_Panel_Locations()                                                   'die Diktat-Statuspanels zurück

            ' Indexes are stored rather than item texts; Load turns them back into indexes with
            ' Val.
            If chk_einstellungen_merken.Checked Then
                Put_Setting(19, "pause", txt_pause.Text)
                Put_Setting(19, "takt", cbo_taktart.SelectedIndex.ToString)
                Put_Setting(19, "schwierigkeit", cbo_schwierigkeit.SelectedIndex.ToString)
                Put_Setting(19, "modus", cbo_modus.SelectedIndex.ToString)
                Put_Setting(19, "vz", chk_vorzählen.Checked.ToString)
            End If

            ' 19 is the same number used as the setting group above and in Load.
            frm_main.Aktuelle_AufgabenNr = 19

            ' The form is closed first, and Rhythmus_Vorbereiten runs afterwards, working from the
            ' values just placed in var_Rhythmus.
            Close()
            Rhythmus_Vorbereiten()
            Exit Sub
        End With
    End Sub

    Private Sub cbo_modus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_modus.SelectedIndexChanged
        ' Indexes 0 to 2 map to Übersetzen(63) to (65); any other index, including the -1 that
        ' Load sets briefly, clears the box.
        If cbo_modus.SelectedIndex = 0 Then
            txt_modus_anzeige.Text = Übersetzen(63)
        ElseIf cbo_modus.SelectedIndex = 1 Then
            txt_modus_anzeige.Text = Übersetzen(64)
        ElseIf cbo_modus.SelectedIndex = 2 Then
            txt_modus_anzeige.Text = Übersetzen(65)
        Else                                        'Custom
            txt_modus_anzeige.Text = ""
        End If
    End Sub

    Private Sub cbo_schwierigkeit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_schwierigkeit.SelectedIndexChanged
        ' Items are compared as the strings "1" to "10"; with no match, for example no selection,
        ' both labels keep their old text.
        If cbo_schwierigkeit.SelectedItem = "1" Then         'halbe Noten, Langsam
            lbl_notenwerte.Text = Übersetzen(54)
            lbl_tempo.Text = Übersetzen(58)
        ElseIf cbo_schwierigkeit.SelectedItem = "2" Then     'halbe Noten, Mittel
            lbl_notenwerte.Text = Übersetzen(54)
            lbl_tempo.Text = Übersetzen(59)
        ElseIf cbo_schwierigkeit.SelectedItem = "3" Then     'halbe Noten, Schnell
            lbl_notenwerte.Text = Übersetzen(54)
            lbl_tempo.Text = Übersetzen(60)
        ElseIf cbo_schwierigkeit.SelectedItem = "4" Then     'Viertel und Halbe, Langsam
            lbl_notenwerte.Text = Übersetzen(55)
            lbl_tempo.Text = Übersetzen(61)
        ElseIf cbo_schwierigkeit.SelectedItem = "5" Then     'Viertel und Halbe, Mittel
            lbl_notenwerte.Text = Übersetzen(55)
            lbl_tempo.Text = Übersetzen(59)
        ElseIf cbo_schwierigkeit.SelectedItem = "6" Then
            lbl_notenwerte.Text = Übersetzen(56)
            lbl_tempo.Text = Übersetzen(59)
        ElseIf cbo_schwierigkeit.SelectedItem = "7" Then
            lbl_notenwerte.Text = Übersetzen(56)
            lbl_tempo.Text = Übersetzen(62)
        ElseIf cbo_schwierigkeit.SelectedItem = "8" Then    'auf- und abbau Viertel, Langsam
            lbl_notenwerte.Text = Übersetzen(57)
            lbl_tempo.Text = Übersetzen(58)
        ElseIf cbo_schwierigkeit.SelectedItem = "9" Then    'auf- und abbau Viertel, Mittel
            lbl_notenwerte.Text = Übersetzen(57)
            lbl_tempo.Text = Übersetzen(59)
        ElseIf cbo_schwierigkeit.SelectedItem = "10" Then    'auf- und abbau Viertel, Schnell
            lbl_notenwerte.Text = Übersetzen(57)
            lbl_tempo.Text = Übersetzen(60)
        End If
    End Sub

    Private Sub frm_rhythmus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Alter_Index As Integer

        'dafür sorgen, dass die Anzeigen zur Auswahl sofort aktualisiert werden
        Alter_Index = cbo_schwierigkeit.SelectedIndex
        ' Going through -1 makes the change event fire even when the restored index equals the
        ' current one, so the labels are filled at once.
        cbo_schwierigkeit.SelectedIndex = -1
        cbo_schwierigkeit.SelectedIndex = Alter_Index

        Alter_Index = cbo_modus.SelectedIndex
        cbo_modus.SelectedIndex = -1
        cbo_modus.SelectedIndex = Alter_Index

        GroupBox1.Text = Übersetzen(41)
        Text = Übersetzen(40)

        Label2.Text = Übersetzen(42)
        Label3.Text = Übersetzen(43)
        Label1.Text = Übersetzen(44)
        GroupBox2.Text = Übersetzen(13)
        Label4.Text = Übersetzen(45)
        Label6.Text = Übersetzen(47)
        Label9.Text = Übersetzen(48)
        GroupBox3.Text = Übersetzen(49)
        Label12.Text = Übersetzen(50)
        chk_vorzählen.Text = Übersetzen(51)
        Label5.Text = Übersetzen(46)
        chk_einstellungen_merken.Text = Übersetzen(18)
        btn_starten.Text = Übersetzen(30)

        ' Item 0 is the entry that the start handler treats as a random meter.
        cbo_taktart.Items(0) = Übersetzen(66)

        cbo_modus.Items(0) = Übersetzen(67)
        cbo_modus.Items(1) = Übersetzen(68)
        cbo_modus.Items(2) = Übersetzen(69)

        ' "fehler" counts as no saved value; the defaults are a pause of 30, meter index 1,
        ' difficulty 0, mode 0 and count-in on.
        If Get_Setting(19, "pause") = "fehler" Then
            txt_pause.Text = "30"
        Else
            txt_pause.Text = Get_Setting(19, "pause")
        End If

        If Get_Setting(19, "takt") = "fehler" Then
            cbo_taktart.SelectedIndex = 1
        Else
            cbo_taktart.SelectedIndex = Val(Get_Setting(19, "takt"))
        End If

        If Get_Setting(19, "schwierigkeit") = "fehler" Then
            cbo_schwierigkeit.SelectedIndex = 0
        Else
            cbo_schwierigkeit.SelectedIndex = Val(Get_Setting(19, "schwierigkeit"))
        End If

        If Get_Setting(19, "modus") = "fehler" Then
            cbo_modus.SelectedIndex = 0
        Else
            cbo_modus.SelectedIndex = Val(Get_Setting(19, "modus"))
        End If

        If Get_Setting(19, "vz") = "fehler" Then
            chk_vorzählen.Checked = True
        Else
            ' CBool reads the "True" or "False" text that Checked.ToString wrote when saving.
            chk_vorzählen.Checked = CBool(Get_Setting(19, "vz"))
        End If

    End Sub

End Class
