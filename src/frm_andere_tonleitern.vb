''' <summary>
''' Lets the user pick scales from a checked list and a difficulty, then starts practice on one
''' checked scale chosen at random. The chosen scale and the difficulty (0 easy, 1 hard) are written
''' to frm_main.var_Skalen before Restore_Panel_Locations and Skalen_Vorbereiten run. If asked, the
''' checked indices and difficulty are saved under settings group 22. On load, those same keys
''' restore the form, so save and load must agree on the comma-separated index format.
''' </summary>
Public Class frm_andere_tonleitern
    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        Dim intSelectedTonleiter As Integer
        Dim strSelectedTonleiter As String

        ' Without at least one checked scale there is nothing to draw from, so the form stays
        ' open.
        If lst_Tonleitern.CheckedItems.Count = 0 Then
            MsgBox(Übersetzen(212), MsgBoxStyle.Information, Übersetzen(204))
            Exit Sub
        End If

        Randomize()
        Dim zufallsgenerator As New Random

        ' Next(n) returns 0 to n-1 and indexes CheckedItems, not all items: with items 1 and 4
        ' checked, a result of 1 picks item 4's text.
        intSelectedTonleiter = zufallsgenerator.Next(lst_Tonleitern.CheckedItems.Count)
        strSelectedTonleiter = CStr(lst_Tonleitern.CheckedItems(intSelectedTonleiter))
        frm_main.var_Skalen.Gewählte_Skala = strSelectedTonleiter

        If cbo_leicht.Checked = True Then
            frm_main.var_Skalen.Schwierigkeit = 0
        Else
            frm_main.var_Skalen.Schwierigkeit = 1
        End If

        If chk_einstellungen_merken.Checked = True Then
            Dim strCheckedTonleitern As String = ""
            Dim i As Integer = 0
            For i = 0 To lst_Tonleitern.CheckedIndices.Count() - 1
                strCheckedTonleitern = strCheckedTonleitern & lst_Tonleitern.CheckedIndices(i).ToString() & ","
            Next
            ' Drops the trailing comma, so checked indices 0 and 3 are stored as "0,3".
            If strCheckedTonleitern.Length > 0 Then strCheckedTonleitern = Mid(strCheckedTonleitern, 1, Len(strCheckedTonleitern) - 1)
            Put_Setting(22, "tonleitern", strCheckedTonleitern)
            Put_Setting(22, "tonart", frm_main.var_Skalen.Schwierigkeit.ToString)
        End If

        Me.Close()
        Restore_Panel_Locations()
        Skalen_Vorbereiten()
    End Sub

    Private Sub frm_andere_tonleitern_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dblSelectedTonleiter() As String
        Dim i As Integer
        Dim strSelectedTonleitern As String

        ' "fehler" is treated as a missing setting and defaults to easy; any stored value other
        ' than "0" selects hard.
        If Get_Setting(22, "tonart") = "fehler" Then
            cbo_leicht.Checked = True
        ElseIf Get_Setting(22, "tonart") = "0" Then
            cbo_leicht.Checked = True
        Else
            cbo_schwer.Checked = True
        End If

        ' Items are added in a fixed order because saved settings store positions, not names.
        lst_Tonleitern.Items.Clear()
        lst_Tonleitern.Items.Add(Übersetzen(206))
        lst_Tonleitern.Items.Add(Übersetzen(207))
        lst_Tonleitern.Items.Add(Übersetzen(208))
        lst_Tonleitern.Items.Add(Übersetzen(209))
        lst_Tonleitern.Items.Add(Übersetzen(210))

        'Alle Steuerelemente übersetzen
        Me.Text = Übersetzen(204)
        GroupBox1.Text = Übersetzen(205)
        GroupBox2.Text = Übersetzen(21)
        cbo_schwer.Text = Übersetzen(22)
        cbo_leicht.Text = Übersetzen(211)
        chk_einstellungen_merken.Text = Übersetzen(18)
        btn_starten.Text = Übersetzen(30)


        strSelectedTonleitern = Trim(Get_Setting(22, "tonleitern"))

        lst_Tonleitern.ClearSelected()

        ' Each stored index is parsed with Val and checked again, e.g. "0,3" checks the first and
        ' fourth scales.
        If strSelectedTonleitern.Length > 0 And strSelectedTonleitern <> "fehler" Then
            dblSelectedTonleiter = strSelectedTonleitern.Split(","c)
            For i = 0 To dblSelectedTonleiter.Length() - 1
                lst_Tonleitern.SetItemChecked(CInt(Val(dblSelectedTonleiter(i))), True)
            Next
        End If
    End Sub

End Class
