''' <summary>
''' Lets the user check source and target instruments, picks one pair of differing names from the
''' checked items, and hands it with the accidentals flag to
''' frm_main.var_Transponierende_Instrumente before starting the exercise through
''' md_transponierende_instrumente. If requested, the checked positions and the flag are stored with
''' Put_Setting under group 15 as comma-separated index lists. The Load handler reads them back with
''' Get_Setting and restores the checks. Starting needs at least one checked item in each list.
''' </summary>
Public Class frm_transponierende_instrumente

    Private Sub cbo_ausgangsinstrument_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cbo_zielinstrument_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lst_ausgang_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_ausgang.SelectedIndexChanged

    End Sub

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        'picken
        Dim rnd As New Random, ausgang, ziel As String

        Randomize()

        If lst_ausgang.CheckedItems.Count = 0 Then
            MsgBox("Bitte wählen Sie mindestens ein Ausgangsinstrument aus.", MsgBoxStyle.Information)
        ElseIf lst_ziel.CheckedItems.Count = 0 Then
            MsgBox("Bitte wählen Sie mindestens ein Zielinstrument aus.", MsgBoxStyle.Information)
        Else

            ' With exactly one item in each list the pair is fixed, so an identical pair is
            ' rejected with a message; the random loop below could never end in that case.
            If lst_ausgang.CheckedItems.Count = 1 And lst_ziel.CheckedItems.Count = 1 Then
                ausgang = CStr(lst_ausgang.CheckedItems(0))
                ziel = CStr(lst_ziel.CheckedItems(0))

                If ausgang = ziel Then
                    MsgBox("Ausgangs- und Zielinstrument dürfen nicht identisch sein.", MsgBoxStyle.Information)
                    Exit Sub
                End If
            Else

                ' Otherwise pairs are drawn until the names differ; rnd.Next(n) gives an index
                ' from 0 to n-1 into the checked items only.
                Do
                    ausgang = CStr(lst_ausgang.CheckedItems(rnd.Next(lst_ausgang.CheckedItems.Count)))
                    ziel = CStr(lst_ziel.CheckedItems(rnd.Next(lst_ziel.CheckedItems.Count)))
                    ' Korrektur am 20.11.2010, 09:11 Uhr:  Ausgangs- und Zielinstrumente dürfen natürlich nicht gleich sein.
                Loop While ausgang = ziel
            End If

            'Daten übergeben:
            frm_main.var_Transponierende_Instrumente.Ausgangsinstrument = ausgang
            frm_main.var_Transponierende_Instrumente.Zielinstrument = ziel
            frm_main.var_Transponierende_Instrumente.Vorzeichen_Manuell = chk_vorzeichen.Checked


            'Neu gewählte Instrumente in der XML speichern:
            If chk_einstellungen_merken.Checked = True Then
                Dim i As Integer = 0, w As String = ""

                ' Positions are taken from the full list, not the checked subset, so Load can pass
                ' them straight to SetItemChecked; checks at 0, 2 and 5 give "0,2,5," and the trim
                ' below leaves "0,2,5".
                For i = 0 To lst_ausgang.CheckedIndices.Count - 1
                    w = w & lst_ausgang.CheckedIndices(i).ToString & ","
                Next
                If w.Length > 0 Then
                    w = Mid(w, 1, Len(w) - 1)
                End If
                Put_Setting(15, "ausgang", w)

                i = 0 : w = ""
                For i = 0 To lst_ziel.CheckedIndices.Count - 1
                    w = w & lst_ziel.CheckedIndices(i).ToString & ","
                Next
                If w.Length > 0 Then
                    w = Mid(w, 1, Len(w) - 1)
                End If
                Put_Setting(15, "ziel", w)
                Put_Setting(15, "vzs", chk_vorzeichen.Checked.ToString)
            End If


            'aufmachen
            md_main.Restore_Panel_Locations()
            ' The pair and flag are already stored on frm_main before the window closes and the
            ' preparation routine runs.
            Me.Close()
            md_transponierende_instrumente.Transponierende_Instrumente_Vorbereiten()


        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim i As Integer

        For i = 0 To lst_ausgang.Items.Count - 1
            lst_ausgang.SetItemChecked(i, True)
        Next


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim i As Integer

        For i = 0 To lst_ziel.Items.Count - 1
            lst_ziel.SetItemChecked(i, True)
        Next

    End Sub

    Private Sub frm_transponierende_instrumente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim a() As String
        Dim setting As String

        'Vorzeichen
        If Get_Setting(15, "vzs") = "fehler" Then
            chk_vorzeichen.Checked = True
        Else
            chk_vorzeichen.Checked = CBool(Get_Setting(15, "vzs"))
        End If

        'Ausgangsinstrument:
        setting = Trim(Get_Setting(15, "ausgang"))
        lst_ausgang.ClearSelected()

        Dim i As Integer

        ' Each stored piece is a list position, so "0,2,5" checks items 0, 2 and 5 in turn.
        If setting.Length > 0 And setting <> "fehler" Then
            a = setting.Split(",")

            For i = 0 To a.Length - 1
                lst_ausgang.SetItemChecked(Val(a(i)), True)
            Next
        End If

        'Zielinstrument:
        i = 0
        setting = Trim(Get_Setting(15, "ziel"))
        lst_ziel.ClearSelected()

        If setting.Length > 0 And setting <> "fehler" Then
            a = setting.Split(",")

            For i = 0 To a.Length - 1
                lst_ziel.SetItemChecked(Val(a(i)), True)
            Next
        End If
    End Sub

End Class
