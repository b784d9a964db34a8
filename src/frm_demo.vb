''' <summary>
''' Shows a notice whose texts come from Übersetzen, plus a fixed "Okay" button that closes the
''' form. Clicking the link passes the text from Übersetzen(186) to Process.Start.
''' </summary>
Public Class frm_demo

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Dim Pro As Process
            ' Any exception from starting the target is caught and ignored, so a failed start
            ' shows no message.
            Pro = System.Diagnostics.Process.Start(Übersetzen(186))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frm_demo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = Übersetzen(182)
        LinkLabel1.Text = Übersetzen(183)
        Label2.Text = Übersetzen(184)
        Button1.Text = "Okay"
        Me.Text = Übersetzen(185)
    End Sub
End Class
