''' <summary>
''' Each button saves a language code under setting "lang" (0 German, 1 English) and closes the
''' form.
''' </summary>
Public Class frm_sprache
    ''' <summary>
    ''' Holds the chosen code; stays at its default 0 if the form closes without a button click.
    ''' </summary>
    Public aus_sprache As Integer

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Sprache = Deutsch
        Put_Setting(50, "lang", "0")
        aus_sprache = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Sprache = Englisch
        Put_Setting(50, "lang", "1")
        aus_sprache = 1
        Me.Close()
    End Sub
End Class
