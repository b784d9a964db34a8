''' <summary>
''' Offers a checked list of scales plus a difficulty, picks one checked scale at random into
''' frm_main.var_Skalen and, if asked, stores the choices under settings group 23. Load fills the
''' labels and list items and restores the saved checks and difficulty; the start button rejects an
''' empty selection, records and saves the choice, closes the form and then calls
''' Restore_Panel_Locations and Skalen_Vorbereiten.
''' </summary>
Public Class frm_tonleitern_kirchen

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        Dim rnd As Random

        ' Without any checked scale, the method shows message 31 and returns, leaving the settings
        ' and the form unchanged.
        If lst_Tonleitern.CheckedItems.Count = 0 Then
            MsgBox(Übersetzen(31), MsgBoxStyle.Information, Me.Text)
            Exit Sub
        Else
            Randomize()
            rnd = New Random
            ' rnd.Next(Count) yields 0 to Count-1, so with four checked scales one of
            ' CheckedItems(0) to CheckedItems(3) is stored.
            frm_main.var_Skalen.Gewählte_Skala = lst_Tonleitern.CheckedItems.Item(rnd.Next(lst_Tonleitern.CheckedItems.Count))
        End If

        If cbo_leicht.Checked = True Then
            frm_main.var_Skalen.Schwierigkeit = 0
        Else
            frm_main.var_Skalen.Schwierigkeit = 1
        End If

        If chk_einstellungen_merken.Checked = True Then
            Dim j As Integer
            Dim Gespeicherte_Skalen As String = ""
            ' Indices rather than texts are saved; e.g. checks on items 1, 4 and 6 give "1,4,6,"
            ' and then "1,4,6".
            For j = 0 To lst_Tonleitern.CheckedIndices.Count - 1
                Gespeicherte_Skalen = Gespeicherte_Skalen & lst_Tonleitern.CheckedIndices(j).ToString & ","
            Next
            'Das letzte Komma wieder löschen, sonst wird es beim nächsten Laden als ein Eintrag mehr erkannt:
            If Gespeicherte_Skalen.Length > 0 Then
                Gespeicherte_Skalen = Mid(Gespeicherte_Skalen, 1, Len(Gespeicherte_Skalen) - 1)
            End If

            ' Group 23 holds only tonleitern and tonart, since this form has no major/minor
            ' choice.
            Put_Setting(23, "tonleitern", Gespeicherte_Skalen)
            Put_Setting(23, "tonart", frm_main.var_Skalen.Schwierigkeit.ToString)

        End If
        Me.Close()
        Restore_Panel_Locations()
        Skalen_Vorbereiten()
    End Sub

    Private Sub frm_tonleitern_kirchen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim skalen_array() As String
        Dim skalen_eintrag As String
        Dim i As Integer

        'neue Sprache einstellen
        Me.Text = Übersetzen(20)
        GroupBox1.Text = Übersetzen(21)
        'allgemeine Sprachausgabe nutzen
        GroupBox2.Text = Übersetzen(13)
        cbo_leicht.Text = Übersetzen(16)
        cbo_schwer.Text = Übersetzen(22)
        chk_einstellungen_merken.Text = Übersetzen(18)
        btn_starten.Text = Übersetzen(30)
        ' Item i gets the text for key 23+i, i.e. keys 23 to 29, so the list must already contain
        ' at least seven entries.
        For i = 0 To 6
            lst_Tonleitern.Items(i) = Übersetzen(23 + i)
        Next

        'letzte Einstellungen laden:
        If Get_Setting(23, "tonart") = "fehler" Then
            cbo_leicht.Checked = True
        Else
            If Get_Setting(23, "tonart") = "0" Then
                cbo_leicht.Checked = True
            Else
                cbo_schwer.Checked = True
            End If
        End If

        skalen_eintrag = Trim(Get_Setting(23, "tonleitern"))
        lst_Tonleitern.ClearSelected()
        ' Saved indices are parsed with Val and checked one by one; "fehler" or an empty string
        ' checks nothing.
        If skalen_eintrag.Length > 0 And Not skalen_eintrag = "fehler" Then
            skalen_array = skalen_eintrag.Split(CChar(","))

            For i = 0 To skalen_array.Length - 1
                lst_Tonleitern.SetItemChecked(CInt(Val(skalen_array(i))), True)
            Next
        End If

    End Sub
End Class
