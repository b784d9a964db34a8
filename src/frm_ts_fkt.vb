''' <summary>
''' Computes the tones of a harmonic function through Funktions_Töne, using the key and mode the
''' caller puts in the public fields, and leaves them in Ergebnis. The window closes only on a
''' result longer than one element.
''' </summary>
Public Class frm_ts_fkt
    Public frm_ts_fkt_tonart As Integer, frm_ts_fkt_moll As Boolean, frm_ts_fkt_alt_funktion As String
    Friend Ergebnis() As Ton_Info

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' An empty function box falls back to the previous function held in
        ' frm_ts_fkt_alt_funktion.
        If txt_funktion.Text = "" Then
            Ergebnis = Funktions_Töne(frm_ts_fkt_alt_funktion, txt_zusätze.Text, frm_ts_fkt_tonart, frm_ts_fkt_moll)
        Else
            Ergebnis = Funktions_Töne(txt_funktion.Text, txt_zusätze.Text, frm_ts_fkt_tonart, frm_ts_fkt_moll)
        End If


        ' A one-element result counts as an invalid choice.
        If Ergebnis.Length = 1 Then
            'Bei unzulässiger Wahl bleibt das Fenster offen.
            Exit Sub
        Else
            Me.Close()
        End If
    End Sub

    Private Sub frm_ts_fkt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txt_funktion.Focus()
        Me.Text = Übersetzen(5)
        Label1.Text = Übersetzen(6)
        Label2.Text = Übersetzen(7)
        Label3.Text = Übersetzen(8)
        Button1.Text = Übersetzen(9)
    End Sub
End Class
