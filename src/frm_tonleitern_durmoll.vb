''' <summary>
''' Lets the user choose between cbo_dur and a random pick from the checked entries of lst_moll,
''' plus a difficulty, writes that choice into frm_main.var_Skalen and, if asked, stores it under
''' settings group 12. Load sets the control texts and restores the stored checks and options. The
''' CheckedChanged handler ties lst_moll to cbo_moll. The start button validates and records the
''' choice, saves it if requested, closes the form and then calls Restore_Panel_Locations and
''' Skalen_Vorbereiten.
''' </summary>
Public Class frm_tonleitern_durmoll

    Private Sub cbo_moll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_moll.CheckedChanged
        ' The enabled state of lst_moll simply follows cbo_moll, so the minor list can only be
        ' edited while that option is checked.
        If cbo_moll.Checked = True Then
            lst_moll.Enabled = True
        Else
            lst_moll.Enabled = False
        End If
    End Sub

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        Dim rnd As Random
        Dim wert As Integer

        ' With cbo_dur checked, the list is ignored and the scale is the text for key 39.
        ' Otherwise at least one checked entry is required, and the method returns with message 38
        ' before anything is stored or the form closes.
        If cbo_dur.Checked = True Then
            frm_main.var_Skalen.Gewählte_Skala = Übersetzen(39)
        Else
            If lst_moll.CheckedItems.Count = 0 Then
                MsgBox(Übersetzen(38), MsgBoxStyle.Information, Me.Text)
                Exit Sub
            Else
                rnd = New Random
                Randomize()
                ' Next(n) returns 0 to n-1, e.g. with three checked entries wert is 0, 1 or 2,
                ' always a valid index into CheckedItems.
                wert = rnd.Next(lst_moll.CheckedItems.Count)
                frm_main.var_Skalen.Gewählte_Skala = lst_moll.CheckedItems.Item(wert)
            End If
        End If

        ' Difficulty is 0 for cbo_leicht and 1 otherwise; the same number is saved as "tonart" and
        ' read back by Load.
        If cbo_leicht.Checked = True Then
            frm_main.var_Skalen.Schwierigkeit = 0
        Else
            frm_main.var_Skalen.Schwierigkeit = 1
        End If

        If chk_einstellungen_merken.Checked = True Then
            Dim j As Integer
            Dim Gespeicherte_Skalen As String = ""
            ' Indices rather than item texts are saved, so the setting does not depend on the
            ' texts Load writes; e.g. items 0 and 2 checked give "0,2," and then "0,2".
            For j = 0 To lst_moll.CheckedIndices.Count - 1
                Gespeicherte_Skalen = Gespeicherte_Skalen & lst_moll.CheckedIndices(j).ToString & ","
            Next
            'Das letzte Komma wieder löschen, sonst wird es beim nächsten Laden als ein Eintrag mehr erkannt:
            If Gespeicherte_Skalen.Length > 0 Then
                Gespeicherte_Skalen = Mid(Gespeicherte_Skalen, 1, Len(Gespeicherte_Skalen) - 1)
            End If

            ' The checked indices are saved even when cbo_dur is checked, so the minor selection
            ' is kept for the next Load.
            Put_Setting(12, "tonleitern", Gespeicherte_Skalen)
            Put_Setting(12, "tonart", frm_main.var_Skalen.Schwierigkeit.ToString)

            ' durmoll is "0" for cbo_dur and "1" otherwise, matching the checks in Load.
            If cbo_dur.Checked = True Then
                Put_Setting(12, "durmoll", "0")
            Else
                Put_Setting(12, "durmoll", "1")
            End If
        End If
        ' The two calls after Close run only on paths that passed validation, with
        ' frm_main.var_Skalen already set.
        Me.Close()
        Restore_Panel_Locations()
        Skalen_Vorbereiten()
    End Sub

    Private Sub frm_tonleitern_durmoll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim skalen_array() As String
        Dim skalen_eintrag As String
        Dim i As Integer

        'neue Sprache einstellen
        Me.Text = Übersetzen(32)
        cbo_dur.Text = Übersetzen(33)
        cbo_moll.Text = Übersetzen(34)
        ' Items are replaced by index, so the list must already hold at least three entries.
        lst_moll.Items(0) = Übersetzen(35)
        lst_moll.Items(1) = Übersetzen(36)
        lst_moll.Items(2) = Übersetzen(37)
        'allgemeine Sprachausgabe nutzen
        GroupBox2.Text = Übersetzen(13)
        cbo_leicht.Text = Übersetzen(16)
        cbo_schwer.Text = Übersetzen(22)
        chk_einstellungen_merken.Text = Übersetzen(18)
        btn_starten.Text = Übersetzen(30)

        'letzte Einstellungen laden:
        If Get_Setting(12, "tonart") = "fehler" Then
            cbo_leicht.Checked = True
        Else
            If Get_Setting(12, "tonart") = "0" Then
                cbo_leicht.Checked = True
            Else
                cbo_schwer.Checked = True
            End If
        End If

        skalen_eintrag = Trim(Get_Setting(12, "tonleitern"))
        ' ClearSelected only removes the highlight; check marks come solely from the loop below.
        lst_moll.ClearSelected()

        ' Each saved piece becomes an index through Val, e.g. "0,2" checks items 0 and 2; the
        ' trailing comma removed on saving means no empty piece appears here.
        If skalen_eintrag.Length > 0 And Not skalen_eintrag = "fehler" Then
            skalen_array = skalen_eintrag.Split(CChar(","))

            For i = 0 To skalen_array.Length - 1
                lst_moll.SetItemChecked(CInt(Val(skalen_array(i))), True)
            Next
        End If


        ' As with tonart, "fehler" and "0" both select cbo_dur, anything else cbo_moll.
        If Get_Setting(12, "durmoll") = "fehler" Then
            cbo_dur.Checked = True
        Else
            If Get_Setting(12, "durmoll") = "0" Then
                cbo_dur.Checked = True
            Else
                cbo_moll.Checked = True
            End If
        End If

    End Sub
End Class
