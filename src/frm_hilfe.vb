''' <summary>
''' Help window; on load its title is set from text 524.
''' </summary>
Public Class frm_hilfe
    Private Sub frm_hilfe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Übersetzen(524)
    End Sub
End Class
