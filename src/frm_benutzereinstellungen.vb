''' <summary>
''' Resets the signed-in user's stored statistics, done tasks or settings, or deletes the account.
''' </summary>
Public Class frm_benutzereinstellungen
    ''' <summary>
    ''' Every caption comes from the text table by number. The user label shows
    ''' frm_main.Benutzername as it is when the form loads, and all four buttons share text 165.
    ''' </summary>
    Private Sub frm_benutzereinstellungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Übersetzen(159)
        lbl_benutzer.Text = Übersetzen(160)
        lbl_benutzername.Text = frm_main.Benutzername
        lbl_statistiken.Text = Übersetzen(161)
        lbl_erledigt.Text = Übersetzen(162)
        lbl_einstellungen.Text = Übersetzen(163)
        lbl_konto.Text = Übersetzen(164)
        btn_statistiken.Text = Übersetzen(165)
        btn_erledigt.Text = Übersetzen(165)
        btn_einstellungen.Text = Übersetzen(165)
        btn_konto.Text = Übersetzen(165)
    End Sub

    Private Sub btn_statistiken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_statistiken.Click
        ' Each of the three reset buttons passes its own selector to Benutzerdaten_Löschen with
        ' the current user name: 2 here, 1 for done tasks and 0 for settings. It then reports with
        ' its own message, and no result of the deletion is checked.
        Benutzerdaten_Löschen(2, frm_main.Benutzername)
        MsgBox(Übersetzen(168), MsgBoxStyle.Information)
    End Sub

    Private Sub btn_erledigt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_erledigt.Click
        Benutzerdaten_Löschen(1, frm_main.Benutzername)
        MsgBox(Übersetzen(169), MsgBoxStyle.Information)
    End Sub

    Private Sub btn_einstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_einstellungen.Click
        Benutzerdaten_Löschen(0, frm_main.Benutzername)
        MsgBox(Übersetzen(170), MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' The account is gone once confirmed, so the program ends after the message.
    ''' </summary>
    Private Sub btn_konto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_konto.Click
        ' Only a Yes answer deletes; No leaves the account and the program as they are.
        If MsgBox(Übersetzen(166), MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then
            Benutzer_Löschen(frm_main.Benutzername)
            MsgBox(Übersetzen(167), MsgBoxStyle.Information)
            End
        End If
    End Sub
End Class
