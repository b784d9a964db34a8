''' <summary>
''' Error dialog showing a red exclamation icon, a description and a suggested remedy; callers fill
''' both texts through Load_Fehlermeldung.
''' </summary>
Public Class frm_fehler
    Private Sub frm_fehler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.pic_error.Image = frm_main.main_imagelist.Images("exclamation-red.png")
    End Sub

    Public Sub Load_Fehlermeldung(ByVal Fehlerbeschreibung As String, ByVal Lösung As String)
        Me.lbl_beschreibung.Text = Fehlerbeschreibung
        Me.lbl_behebung.Text = Lösung
    End Sub

    ''' <summary>
    ''' End terminates the whole application at once, not just this dialog.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        End
    End Sub
End Class
