' Shows and removes one figured-bass exercise control on the main form, held in a single module
' field. Generalbass_Vorbereiten builds the control, loads its exercise file and places the
' generalbass header over the position of the four-part header. Generalbass_Zurücksetzen takes it
' off the form and disposes it.
Option Strict Off
Option Explicit On

Module md_generalbass

    Private TonsatzControl As ctl_tonsatz
    Private Funktionssymbole() As String

    Public Sub Generalbass_Überprüfen()

        Dim Funktionen As ctl_tonsatz.Funktionseigenschaft() = CType(TonsatzControl.Funktionen.Clone(), ctl_tonsatz.Funktionseigenschaft())

    End Sub

    Public Sub Generalbass_Zurücksetzen()
        frm_main.Controls.Remove(TonsatzControl)
        If TonsatzControl IsNot Nothing Then TonsatzControl.Dispose()
        ' Clearing the field leaves Generalbass_Vorbereiten as the only way to get a control
        ' again.
        TonsatzControl = Nothing
    End Sub

    Public Sub Generalbass_Vorbereiten()

        TonsatzControl = New ctl_tonsatz
        ' The top edge sits just under the header, so a header 40 high gives Y = 38 + 40 - 1 = 77.
        TonsatzControl.Location = New System.Drawing.Point(0, 38 + frm_main.pnl_ts_header.Height - 1)
        TonsatzControl.Load_Generalbass_Datei(Pfad_XML & Get_Aufgabe("21_1_"))
        frm_main.Controls.Add(TonsatzControl)

        frm_main.pnl_gb_header.Visible = True
        frm_main.pnl_gb_header.Location = New System.Drawing.Point(0, frm_main.pnl_ts_header.Location.Y)

    End Sub

End Module
