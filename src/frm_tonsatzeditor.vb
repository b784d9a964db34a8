''' <summary>
''' Validates that the mode, time-signature and key-signature lists each have a selection, then
''' builds a new ctl_tonsatz in editor mode, places it on frm_main and closes the dialog. The
''' TonsatzControl field keeps that control so Tonsatzeditor_Zurücksetzen can later detach and
''' dispose it.
''' </summary>
Public Class frm_tonsatzeditor

    Dim TonsatzControl As ctl_tonsatz

    Public Sub Tonsatzeditor_Zurücksetzen()
        frm_main.Controls.Remove(TonsatzControl)
        ' The control is detached from frm_main before it is disposed, and the field is cleared
        ' afterwards so a repeated reset has nothing left to dispose.
        If TonsatzControl IsNot Nothing Then TonsatzControl.Dispose()
        TonsatzControl = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        ' Each check stops at the first missing choice, so only one message appears per click.
        If cbo_geschlecht.SelectedIndex = -1 Then
            'Geschlecht (Dur oder Moll) wurde nicht angegeben
            MsgBox(Übersetzen(583), MsgBoxStyle.Information, Übersetzen(578))
            Exit Sub
        End If

        If cbo_taktart.SelectedIndex = -1 Then
            'Taktart wurde nicht angegeben
            MsgBox(Übersetzen(584), MsgBoxStyle.Information, Übersetzen(578))
            Exit Sub
        End If

        If cbo_vorzeichen.SelectedIndex = -1 Then
            'Vorzeichen wurde nicht angegeben
            MsgBox(Übersetzen(585), MsgBoxStyle.Information, Übersetzen(578))
            Exit Sub
        End If


        Restore_Panel_Locations()

        TonsatzControl = New ctl_tonsatz
        TonsatzControl.Location = New Point(0, 30)

        ' Subtracting 4 shifts the key-signature list so that index 4 passes 0 and index 0 passes
        ' -4; the time signature is passed as the selected item itself.
        TonsatzControl.Load_Tonsatz_Editor_Modus(cbo_vorzeichen.SelectedIndex - 4, cbo_geschlecht.SelectedIndex, cbo_taktart.SelectedItem)

        frm_main.Controls.Add(TonsatzControl)

        Me.Close()

    End Sub

    Private Sub frm_tonsatzeditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Sprache laden...
        Me.Text = Übersetzen(578)
        GroupBox2.Text = Übersetzen(579)
        Label2.Text = Übersetzen(580)
        Label5.Text = Übersetzen(581)
        Label3.Text = Übersetzen(582)
        Button1.Text = Übersetzen(190)

        ' Clearing first keeps the mode list at exactly two entries, so the indices passed on are
        ' only 0 or 1.
        cbo_geschlecht.Items.Clear()
        cbo_geschlecht.Items.Add(Übersetzen(590))
        cbo_geschlecht.Items.Add(Übersetzen(591))


    End Sub
End Class
