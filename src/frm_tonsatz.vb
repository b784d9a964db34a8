''' <summary>
''' Lets the user pick an optional file and a difficulty level, then hands both to the main form
''' through frm_main.var_Tonsatz and starts it with ts_laden. On load it translates the captions,
''' centres itself over frm_main and restores the last saved level index. The start button must set
''' Datei and Schwierigkeitsgrad before calling ts_laden, then optionally saves the level and
''' closes.
''' </summary>
Public Class frm_tonsatz

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        If chk_öffnen.Checked Then
            ' A checked box with a missing file shows a message and returns, so the form stays
            ' open and nothing is loaded.
            If Not IO.File.Exists(lbl_datei.Text) Then
                MsgBox(Übersetzen(569), MsgBoxStyle.Information)
                Exit Sub
            Else
                frm_main.var_Tonsatz.Datei = lbl_datei.Text
            End If
        Else
            frm_main.var_Tonsatz.Datei = ""
        End If

        Restore_Panel_Locations()

        ' The item's number becomes the level, except that "2" is stored as 3; "1" stays 1.
        frm_main.var_Tonsatz.Schwierigkeitsgrad = Val(cbo_schwierigkeit.SelectedItem)
        If Val(cbo_schwierigkeit.SelectedItem) = 2 Then
            frm_main.var_Tonsatz.Schwierigkeitsgrad = 3
        End If


        ts_laden()

        'Options aktualisieren
        If chk_einstellungen_merken.Checked Then
            ' The index is saved rather than the item text, because Load assigns it straight back
            ' to SelectedIndex.
            Put_Setting(2, "level", cbo_schwierigkeit.SelectedIndex.ToString)
        End If

        Me.Close()
    End Sub

    Private Sub frm_tonsatz_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

    Private Sub cbo_schwierigkeit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_schwierigkeit.SelectedIndexChanged
        If cbo_schwierigkeit.SelectedItem = "1" Then
            lbl_Funktionen.Text = Übersetzen(571)
        ElseIf cbo_schwierigkeit.SelectedItem = "2" Then
            lbl_Funktionen.Text = Übersetzen(570)
        Else
            lbl_Funktionen.Text = Übersetzen(570)
        End If
    End Sub

    Private Sub frm_tonsatz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Translations
        Me.Text = Übersetzen(428)
        GroupBox1.Text = Übersetzen(565)
        chk_öffnen.Text = Übersetzen(566)
        Button1.Text = Übersetzen(567)
        GroupBox2.Text = Übersetzen(13) 'Schwierigkeit
        Label4.Text = Übersetzen(45) 'Schwierigkeitsgrad
        Label5.Text = Übersetzen(568) '(1 = Leicht.. 2 = Schwer)
        Label2.Text = Übersetzen(317) 'Funktionen
        chk_einstellungen_merken.Text = Übersetzen(18) 'Einstellungen für das nächste mal merken
        btn_starten.Text = Übersetzen(30) 'Starten

        ' Integer division centres the form: main at X 100 and width 800 with this form 400 wide
        ' gives X 300.
        Me.Location = New Point((frm_main.Location.X + (frm_main.Width - Me.Width) \ 2), (frm_main.Location.Y + (frm_main.Height - Me.Height) \ 2))

        ' "fehler" means no level was stored, so the first item is used.
        If Not Get_Setting(2, "level") = "fehler" Then
            cbo_schwierigkeit.SelectedIndex = Val(Get_Setting(2, "level"))
        Else
            cbo_schwierigkeit.SelectedIndex = 0
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            lbl_datei.Text = OpenFileDialog1.FileName
            chk_öffnen.Checked = True
        End If
    End Sub
End Class
