''' <summary>
''' Creates a new user after checking the entered name: it must be at least three characters once
''' trimmed and contain no character that is invalid in a file name. If Create_New_User returns
''' False, the dialog closes, reports, reloads the welcome form's user list and selects the new
''' name; if it returns True, only a message is shown.
''' </summary>
Public Class frm_benutzer
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim neuer_benutzer As String
        Dim intPrüfzeichen As Integer
        Dim verbotene_zeichen() As Char

        neuer_benutzer = Trim(TextBox1.Text)

        ' Length is measured after trimming, so padded input such as "  ab " is rejected.
        If Len(neuer_benutzer) < 3 Then
            MsgBox(Übersetzen(199), MsgBoxStyle.Information, Übersetzen(200))
            Exit Sub
        End If

        verbotene_zeichen = System.IO.Path.GetInvalidFileNameChars
        For intPrüfzeichen = 0 To verbotene_zeichen.Length - 1
            ' The untrimmed text is checked, and the message lists every forbidden character
            ' rather than just the one found.
            If InStr(TextBox1.Text, verbotene_zeichen(intPrüfzeichen).ToString) > 0 Then
                MsgBox(Übersetzen(201) & New String(verbotene_zeichen), MsgBoxStyle.Information)
                Exit Sub
            End If
        Next

        ' A False result is the branch that closes the form and selects the new user on the
        ' welcome form.
        If Create_New_User(neuer_benutzer) = False Then
            Me.Close()
            MsgBox(Übersetzen(202), MsgBoxStyle.Information, Übersetzen(200))
            frm_welcome.Load_Benutzer_Combo()
            frm_welcome.cbo_anmeldename.SelectedItem = neuer_benutzer
        Else
            MsgBox(Übersetzen(203), MsgBoxStyle.Information, Übersetzen(200))
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frm_benutzer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Alle Steuerelemente übersetzen
        Me.Text = Übersetzen(195)
        Label1.Text = Übersetzen(196)
        Label2.Text = Übersetzen(197)
        Button1.Text = Übersetzen(198)
        Button2.Text = Übersetzen(191)
    End Sub
End Class
