Imports System.Drawing.Printing

Module md_print
    Structure Notenliniendruck_Eigenschaft
        Dim Abstand_Oben As Integer
        Dim Anzahl_Systeme As Integer
        Dim Abstand_Linien As Integer
        Dim Dicke_Linien As Integer
        Dim Farbe_Linien As Brush
        Dim Systemabstand As Integer ' 2. System nur in 1 Zeile
    End Structure
    Public Notenpapier As Notenliniendruck_Eigenschaft

    Private WithEvents Druck As New PrintDocument

    Sub Drucken()
        ' The document is assigned before the dialog opens, because the preview renders it by
        ' raising PrintPage.
        frm_main.PrintPreviewDialog1.Document = Druck
        ' PrintDocument margins are in hundredths of an inch, so 50 means half an inch on each
        ' side.
        Druck.DefaultPageSettings.Margins.Top = 50
        Druck.DefaultPageSettings.Margins.Right = 50
        Druck.DefaultPageSettings.Margins.Bottom = 50
        Druck.DefaultPageSettings.Margins.Left = 50
        frm_main.PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub Druck_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Druck.PrintPage

    End Sub

End Module
