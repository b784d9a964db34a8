''' <summary>
''' Centers the statistics settings dialog over frm_main and fills its list on load, then calls
''' Statistik_Get_Settings on every checkbox or list selection change and once more on Button1
''' before closing.
''' </summary>
Public Class frm_statistik_einstellungen
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Statistik_Get_Settings()
        Me.Close()
    End Sub

    Private Sub frm_statistik_einstellungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Integer division halves the size difference, e.g. main width 800 and dialog width 400
        ' give an X offset of 200.
        Me.Location = New Point((frm_main.Location.X + ((frm_main.Width - Me.Width) \ 2)), (frm_main.Location.Y + ((frm_main.Height - Me.Height) \ 2)))
        Statistik_Daten_In_Liste_Laden()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Statistik_Get_Settings()
    End Sub

    Private Sub lst_elemente_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_elemente.SelectedIndexChanged
        Statistik_Get_Settings()
    End Sub
End Class
