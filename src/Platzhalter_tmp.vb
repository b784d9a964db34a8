' TEMPORARY: removed before landing. Each part is replaced by the real routine in its own file.
Partial Class NotenControl
    Private Sub NotenControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
    Private Sub NotenControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
End Class
Partial Class NotenControl2
    Private Sub NotenControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
    Private Sub NotenControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
End Class
Module Platzhalter_tmp
End Module
