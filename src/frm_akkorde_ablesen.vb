''' <summary>
''' Lets the user pick chords, an interval count and an arrangement, then hands these choices to the
''' main form for the chord-reading exercise. On load it restores the last choices from settings
''' section 9, where "fehler" marks a missing value. On start it writes into
''' frm_main.var_Akk_Ablesen, optionally saves the choices, closes itself and only then calls
''' Akk_Ablesen_Vorbereiten, so the preparation sees the filled state.
''' </summary>
Public Class frm_akkorde_ablesen
    Private Sub btn_alle_auswählen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_alle_auswählen.Click
        Dim Zaehler As Integer

        ' Checks every item in the chord list by index.
        For Zaehler = 0 To lst_akkorde.Items.Count - 1
            lst_akkorde.SetItemChecked(Zaehler, True)
        Next Zaehler
    End Sub

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        Dim Counter As Integer
        Dim Gewaehlt As String

        ' Wenn kein Akkord gewählt
        If lst_akkorde.CheckedItems.Count = 0 Then
            ' Returns before any shared state on frm_main is touched.
            MsgBox(Übersetzen(217), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Anordnung festlegen
        If RadioButton5.Checked = True Then
            ' RadioButton5 maps to 0 and anything else to 1. Load reads back only "0" as
            ' RadioButton5.
            frm_main.var_Akk_Ablesen.Anordnung = 0
        Else
            frm_main.var_Akk_Ablesen.Anordnung = 1
        End If

        ' Collection für gewählte Akkorde vorbereiten
        frm_main.var_Akk_Ablesen.Auswahl = New Collection

        ' Anzahl festlegen
        frm_main.var_Akk_Ablesen.Anzahl = CInt(Val(cbo_anzahl_intervalle.SelectedItem))

        ' Gewählte Akkorde auf Collection schreiben
        For Counter = 0 To lst_akkorde.CheckedItems.Count - 1
            If lst_akkorde.CheckedItems(Counter).ToString = "moll" Then
                ' Checked "dur", "moll" and "7" become "", "m" and "7": major gets an empty
                ' suffix, minor gets "m", and other names are kept as shown.
                frm_main.var_Akk_Ablesen.Auswahl.Add("m")
            ElseIf lst_akkorde.CheckedItems(Counter).ToString = "dur" Then
                frm_main.var_Akk_Ablesen.Auswahl.Add("")
            Else
                frm_main.var_Akk_Ablesen.Auswahl.Add(lst_akkorde.CheckedItems(Counter).ToString)
            End If
        Next
        ' XML Eintrag
        If chk_einstellungen_merken.Checked = True Then
            ' Saves the combo index rather than the displayed count, because Load restores it
            ' through SelectedIndex.
            Put_Setting(9, "anzahl", cbo_anzahl_intervalle.SelectedIndex.ToString)
            Counter = 0
            Gewaehlt = ""
            For Counter = 0 To lst_akkorde.CheckedIndices.Count - 1
                Gewaehlt = Gewaehlt & lst_akkorde.CheckedIndices(Counter).ToString & ","
            Next
            If Gewaehlt.Length > 0 Then
                Gewaehlt = Mid(Gewaehlt, 1, Len(Gewaehlt) - 1)
            End If
            Put_Setting(9, "akkorde", Gewaehlt)
            Put_Setting(9, "anordnung", frm_main.var_Akk_Ablesen.Anordnung.ToString)
        End If
        ' The state on frm_main is complete before the form closes and the exercise is prepared.
        Restore_Panel_Locations()
        Me.Close()
        Akk_Ablesen_Vorbereiten()
    End Sub

    Private Sub frm_akkorde_ablesen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Aktueller_Akkord() As String
        Dim Zaehler As Integer
        Dim Akkordzeichen As String

        ' Sprache
        Me.Text = Übersetzen(213)
        GroupBox1.Text = Übersetzen(41)
        Label1.Text = Übersetzen(71)
        GroupBox2.Text = Übersetzen(214)
        btn_alle_auswählen.Text = Übersetzen(106)
        chk_einstellungen_merken.Text = Übersetzen(18)
        btn_starten.Text = Übersetzen(30)
        RadioButton5.Text = Übersetzen(215)
        RadioButton6.Text = Übersetzen(216)
        ' Letzte Einstellungen ablesen

        ' Anzahl
        If Get_Setting(9, "anzahl") = "fehler" Then
            ' Without a saved count, the fifth entry (index 4) is preselected.
            cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            cbo_anzahl_intervalle.SelectedIndex = CInt(Val(Get_Setting(9, "anzahl")))
        End If

        ' Anordnung
        If Get_Setting(9, "anordnung") = "fehler" Then
            RadioButton5.Checked = True
        Else
            If Get_Setting(9, "anordnung") = "0" Then
                RadioButton5.Checked = True
            Else
                RadioButton6.Checked = True
            End If
        End If

        ' Akkorde
        Akkordzeichen = Trim(Get_Setting(9, "akkorde"))
        lst_akkorde.ClearSelected()

        ' An empty or missing value leaves all items unchecked.
        If Akkordzeichen.Length > 0 And Akkordzeichen <> "fehler" Then
            Aktueller_Akkord = Akkordzeichen.Split(","c)
            For Zaehler = 0 To Aktueller_Akkord.Length - 1
                ' Each saved number is used as a list position, so it matches the item only while
                ' the list order is the same as when saving.
                lst_akkorde.SetItemChecked(CInt(Val(Aktueller_Akkord(Zaehler))), True)
            Next
        End If

    End Sub
End Class
