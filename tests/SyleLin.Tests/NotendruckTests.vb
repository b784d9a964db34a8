Imports System.Drawing.Printing

''' <summary>
''' Printing from the note controls: the page shows what the control has drawn of the notes.
''' </summary>
Public Class NotendruckTests
    <Fact>
    Public Sub Notenblätter_drucken_die_geschriebenen_Noten()
        Umgebung.Vorbereiten()
        ' A form of fixed size hosts the controls so they get a handle and paint into their back
        ' buffers.
        Dim Fenster As New Form With {.ClientSize = New Size(800, 600)}

        ' Rhythm sheet: a quarter c' in bar 1 is drawn at its place and printed.
        Dim Noten As New NotenControl
        Fenster.Controls.Add(Noten)
        Fenster.Show()
        Noten.Daten_Laden("44", 0, 0, False, True)
        ' The quarter value is chosen through the control's private handler before any note is
        ' added.
        Umgebung.Aufrufen(Noten, "btn_viertel_Click", Noten, EventArgs.Empty)
        Noten.Refresh()
        Dim Leer = Seite(Noten, "PrintDocument1")
        Noten.Add_Note(1, 1, 1, 0, 0)
        Noten.Refresh()
        ' The centre pixel of the note's Bereich in the back buffer must be dark, which shows the
        ' note was drawn where its area says.
        Assert.True(Dunkel(DirectCast(Umgebung.Feld(Noten, "_backBuffer"), Bitmap), Noten.TaktNoten(1, 1, 2).Bereich))
        Assert.True(Dunkle_Pixel(Seite(Noten, "PrintDocument1")) > Dunkle_Pixel(Leer))
        Fenster.Controls.Remove(Noten)

        ' Four-part sheet: a shipped task prints with its notes.
        Dim Tonsatz As New ctl_tonsatz
        Fenster.Controls.Add(Tonsatz)
        ' Loads 2_1_1.xml from md_xml.Pfad_XML into the four-part control.
        Tonsatz.Load_Tonsatz_Datei(md_xml.Pfad_XML & "2_1_1.xml", 2)
        Tonsatz.Refresh()
        Dim Sopran = Tonsatz.TaktNoten(1, 1, 4)
        Assert.True(Sopran.Belegt)
        Assert.True(Dunkel(DirectCast(Umgebung.Feld(Tonsatz, "_backBuffer"), Bitmap), Sopran.Bereich))
        Dim Mit_Noten = Dunkle_Pixel(Seite(Tonsatz, "PrintDocument1"))
        ' Clears Belegt for every note position in the bar, up to the control's own Anzahl_Noten.
        For a = 1 To CInt(Umgebung.Feld(Tonsatz, "Anzahl_Noten"))
            Tonsatz.TaktNoten(1, a, 4).Belegt = False
        Next
        Tonsatz.Refresh()
        ' Fewer dark pixels after clearing means the printed page follows Belegt.
        Assert.True(Mit_Noten > Dunkle_Pixel(Seite(Tonsatz, "PrintDocument1")))
        Fenster.Close()
    End Sub

    ''' <summary>Raises the document's PrintPage on a page bitmap, as the preview would.</summary>
    Friend Shared Function Seite(ByVal Besitzer As Object, ByVal Dokument As String) As Bitmap
        ' The PrintDocument is read from the owner's field named "_" plus the document name.
        Dim Druck = DirectCast(Umgebung.Feld(Besitzer, "_" & Dokument), PrintDocument)
        Dim Blatt As New Bitmap(850, 1100)
        Using g = Graphics.FromImage(Blatt)
            g.Clear(Color.White)
            ' The margin rectangle is 50 to 800 across and 50 to 1050 down, inside an 850 by 1100
            ' page.
            Dim Ereignis As New PrintPageEventArgs(g, New Rectangle(50, 50, 750, 1000), New Rectangle(0, 0, 850, 1100), New PageSettings())
            ' OnPrintPage is protected, so it is invoked by reflection; this raises the PrintPage
            ' handlers without any print controller or printer.
            GetType(PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Druck, {Ereignis})
        End Using
        Return Blatt
    End Function

    Private Shared Function Dunkel(ByVal Bild As Bitmap, ByVal Bereich As Rectangle) As Boolean
        ' Only the centre pixel is tested, with brightness below 0.5 counting as dark.
        Return Bild.GetPixel(Bereich.X + Bereich.Width \ 2, Bereich.Y + Bereich.Height \ 2).GetBrightness() < 0.5
    End Function

    Private Shared Function Dunkle_Pixel(ByVal Bild As Bitmap) As Integer
        Dim n As Integer
        ' Every second column and row is sampled, a quarter of the pixels, which is enough because
        ' counts are only compared with each other.
        For x = 0 To Bild.Width - 1 Step 2
            For y = 0 To Bild.Height - 1 Step 2
                If Bild.GetPixel(x, y).GetBrightness() < 0.5 Then n += 1
            Next
        Next
        Return n
    End Function
End Class
