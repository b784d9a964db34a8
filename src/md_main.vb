''' <summary>
''' Collects shared helpers: a check for the Bach font plus a path check, printer and font
''' detection, the date text used on printed pages, a reset that moves the exercise panels of
''' frm_main to x 1200 and hides them, lookups from task numbers to display names, and a
''' black-and-white conversion for bitmaps. The functions keep no state of their own apart from the
''' public exercise count field, and work on the forms they reach into. Restore_Panel_Locations
''' relies on each exercise's own reset routine. Get_Print_SideText builds its date line with
''' Get_Date_DDMMYYYY.
''' </summary>
Module md_main
    ''' <summary>
    ''' Chooses which brightness test PureBW applies to each pixel.
    ''' </summary>
    Public Enum BWMode
        By_Lightness
        By_RGB_Value
    End Enum
    ''' <summary>
    ''' Public and writable, so any part of the program can read or change this value at run time.
    ''' </summary>
    Public main_Anzahl_Übungen As Integer = 12

    ''' <summary>
    ''' Shows a modal error dialog when the Bach font is not installed, then checks the paths in
    ''' either case. ShowDialog blocks, so Pfade_Überprüfen runs only after the dialog is closed.
    ''' </summary>
    Sub STARTPRÜFUNG()
        If FontExists("Bach") = False Then
            frm_fehler.Load_Fehlermeldung(Übersetzen(425), Übersetzen(426))
            frm_fehler.ShowDialog()
        End If
        Pfade_Überprüfen()
    End Sub
    ''' <summary>
    ''' True when at least one printer is installed. The result is judged only by the count of
    ''' InstalledPrinters, and no printer is contacted.
    ''' </summary>
    Function Drucker_Installiert() As Boolean
        Dim output As Boolean = False
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
            output = False
        Else
            output = True
        End If
        Return output
    End Function
    ''' <summary>
    ''' Builds today's date as DD.MM.YYYY by padding the day and month to two digits. For day 5 and
    ''' month 3 the result starts with "05.03." and ends with Today.Year, which is not padded.
    ''' </summary>
    Function Get_Date_DDMMYYYY() As String
        Dim output As String
        Dim Tag As String
        Dim Monat As String
        Dim Jahr As String
        Tag = Today.Day.ToString
        Monat = Today.Month.ToString
        Jahr = Today.Year.ToString
        If Len(Tag) = 1 Then
            Tag = "0" & Tag
        End If
        If Len(Monat) = 1 Then
            Monat = "0" & Monat
        End If
        output = Tag & "." & Monat & "." & Jahr
        Return output
    End Function
    ''' <summary>
    ''' System.Drawing substitutes another family when the requested one is missing. The font
    ''' therefore counts as present only if the created Font reports the same name, compared
    ''' case-insensitively. The test font is disposed before the function returns.
    ''' </summary>
    Public Function FontExists(ByVal FontName As String) As Boolean

        Dim TestFont As Font
        Dim ExistingFont As Boolean
        Dim output As Boolean

        TestFont = New Font(FontName, 8)

        ExistingFont = (StrComp(FontName, TestFont.Name, CompareMethod.Text) = 0)
        TestFont.Dispose()
        output = ExistingFont
        Return output
    End Function
    ''' <summary>
    ''' Disposes every control on Panel except Behalten. The caller still clears the panel.
    ''' </summary>
    Sub Controls_Freigeben(ByVal Panel As Control, Optional ByVal Behalten As Control = Nothing)
        ' Walks from the last index down, so the indexes not yet visited stay valid even if
        ' disposing a child removes it from Panel.Controls.
        For i As Integer = Panel.Controls.Count - 1 To 0 Step -1
            If Panel.Controls(i) IsNot Behalten Then Panel.Controls(i).Dispose()
        Next
    End Sub
    ''' <summary>
    ''' Returns the main form to a neutral state. Each exercise's panels get x 1200 with their Y
    ''' kept and are hidden, and the exercise's own reset routine is called. Then the Tonsatz editor
    ''' is reset, and the print button and its separator are shown again.
    ''' </summary>
    Sub Restore_Panel_Locations()
        ' Toolbar Objekte zurücksetzen
        frm_main.pnl_toolbar.Location = New Point(1200, 194)
        frm_main.pnl_toolbar.Visible = False
        'Intervall Bestimmen
        frm_main.pnl_int_eingabe.Location = New Point(1200, frm_main.pnl_int_eingabe.Location.Y)
        frm_main.pnl_int_header.Location = New Point(1200, frm_main.pnl_int_header.Location.Y)
        frm_main.pnl_int_eingabe.Visible = False
        frm_main.pnl_int_header.Visible = False
        ' Akkorde bestimmen
        frm_main.pnl_akk_eingabe.Location = New Point(1200, frm_main.pnl_akk_eingabe.Location.Y)
        frm_main.pnl_akk_header.Location = New Point(1200, frm_main.pnl_akk_header.Location.Y)
        frm_main.pnl_akk_eingabe.Visible = False
        frm_main.pnl_akk_header.Visible = False
        'Melodie
        frm_main.pnl_mel_header.Location = New Point(1200, frm_main.pnl_mel_header.Location.Y)
        frm_main.pnl_mel_header.Visible = False
        mel_zurücksetzen()
        'Rhythmus
        frm_main.pnl_rhythmus_header.Location = New Point(1200, frm_main.pnl_rhythmus_header.Location.Y)
        frm_main.pnl_rhythmus_header.Visible = False
        Rhythmus_zurücksetzen()
        ' Tonsatz
        frm_main.pnl_ts_header.Location = New Point(1200, frm_main.pnl_ts_header.Location.Y)
        frm_main.pnl_ts_header.Visible = False
        ts_zurücksetzen()
        ' Generalbass
        frm_main.pnl_gb_header.Location = New Point(1200, frm_main.pnl_gb_header.Location.Y)
        frm_main.pnl_gb_header.Visible = False
        Generalbass_Zurücksetzen()
        'Funktionen
        frm_main.pnl_fkt_eingabe.Location = New Point(1200, frm_main.pnl_fkt_eingabe.Location.Y)
        frm_main.pnl_fkt_header.Location = New Point(1200, frm_main.pnl_fkt_header.Location.Y)
        frm_main.pnl_fkt_eingabe.Visible = False
        frm_main.pnl_fkt_header.Visible = False
        ' Funktionen ablesen
        frm_main.pnl_fkt_ablesen_eingabe.Location = New Point(1200, frm_main.pnl_fkt_eingabe.Location.Y)
        frm_main.pnl_fkt_ablesen_header.Location = New Point(1200, frm_main.pnl_fkt_header.Location.Y)
        frm_main.pnl_fkt_ablesen_eingabe.Visible = False
        frm_main.pnl_fkt_ablesen_header.Visible = False
        fkt_ablesen_zurücksetzen()
        statistik_deaktivieren()
        ' Funktionen aufscheriben
        frm_main.pnl_fkt_aufschreiben_eingabe.Location = New Point(1200, frm_main.pnl_fkt_eingabe.Location.Y)
        frm_main.pnl_fkt_aufschreiben_header.Location = New Point(1200, frm_main.pnl_fkt_header.Location.Y)
        frm_main.pnl_fkt_aufschreiben_eingabe.Visible = False
        frm_main.pnl_fkt_aufschreiben_header.Visible = False
        fkt_aufschreiben_zurücksetzen()
        ' Intervalle Hören
        frm_main.pnl_int_ablesen_eingabe.Location = New Point(1200, frm_main.pnl_int_ablesen_eingabe.Location.Y)
        frm_main.pnl_int_ablesen_header.Location = New Point(1200, frm_main.pnl_int_ablesen_header.Location.Y)
        frm_main.pnl_int_ablesen_eingabe.Visible = False
        frm_main.pnl_int_ablesen_header.Visible = False
        Int_Ablesen_Deaktivieren()
        ' Intervalle aufscheriben
        frm_main.pnl_int_aufschreiben_eingabe.Location = New Point(1200, frm_main.pnl_int_aufschreiben_eingabe.Location.Y)
        frm_main.pnl_int_aufschreiben_header.Location = New Point(1200, frm_main.pnl_int_aufschreiben_header.Location.Y)
        frm_main.pnl_int_aufschreiben_eingabe.Visible = False
        frm_main.pnl_int_aufschreiben_header.Visible = False
        Int_Aufschreiben_Zurücksetzen()
        'Akkorde Höen
        frm_main.pnl_akk_ablesen_eingabe.Location = New Point(1200, frm_main.pnl_akk_ablesen_eingabe.Location.Y)
        frm_main.pnl_akk_ablesen_header.Location = New Point(1200, frm_main.pnl_akk_ablesen_header.Location.Y)
        frm_main.pnl_akk_ablesen_eingabe.Visible = False
        frm_main.pnl_akk_ablesen_header.Visible = False
        Akk_Ablesen_Deaktivieren()
        'Akkorde aufschreiben
        frm_main.pnl_akk_aufschreiben_eingabe.Location = New Point(1200, frm_main.pnl_akk_aufschreiben_eingabe.Location.Y)
        frm_main.pnl_akk_aufschreiben_header.Location = New Point(1200, frm_main.pnl_akk_aufschreiben_header.Location.Y)
        frm_main.pnl_akk_aufschreiben_eingabe.Visible = False
        frm_main.pnl_akk_aufschreiben_header.Visible = False
        akk_aufschreiben_deaktivieren()
        ' Kadenzen
        frm_main.pnl_kad_aufschreiben_eingabe.Location = New Point(1200, frm_main.pnl_kad_aufschreiben_eingabe.Location.Y)
        frm_main.pnl_kad_aufschreiben_header.Location = New Point(1200, frm_main.pnl_kad_aufschreiben_header.Location.Y)
        frm_main.pnl_kad_aufschreiben_eingabe.Visible = False
        frm_main.pnl_kad_aufschreiben_header.Visible = False
        Kadenzen_Deaktivieren()
        'Skalen
        frm_main.pnl_skalen_eingabe.Location = New Point(1200, frm_main.pnl_skalen_eingabe.Location.Y)
        frm_main.pnl_skalen.Location = New Point(1200, frm_main.pnl_skalen.Location.Y)
        frm_main.pnl_skalen_eingabe.Visible = False
        frm_main.pnl_skalen.Visible = False
        Skalen_Deaktivieren()
        ' Noten
        frm_main.pnl_noten_eingabe.Location = New Point(1200, frm_main.pnl_noten_eingabe.Location.Y)
        frm_main.pnl_noten_header.Location = New Point(1200, frm_main.pnl_noten_header.Location.Y)
        frm_main.pnl_noten_eingabe.Visible = False
        frm_main.pnl_noten_header.Visible = False
        Noten_Ablesen_Zurücksetzen()
        Noten_aufschreiben_zurücksetzen()
        ' Transponieren
        Transponierende_Instrumente_Zurücksetzen()
        ' Transponieren
        Transponieren_Zurücksetzen()
        'Tonarten
        frm_main.pnl_tonart.Location = New Point(1200, frm_main.pnl_tonart.Location.Y)
        frm_main.pnl_tonart_toolbar.Location = New Point(1200, frm_main.pnl_tonart_toolbar.Location.Y)
        'Hörbeispiele
        Hörbeispiele_zurücksetzen()
        frm_main.pnl_hörbeispiele_eingabe.Location = New Point(1200, frm_main.pnl_hörbeispiele_eingabe.Location.Y)
        frm_main.pnl_hörbeispiele_header.Location = New Point(1200, frm_main.pnl_hörbeispiele_header.Location.Y)
        frm_main.pnl_hörbeispiele_eingabe.Visible = False
        frm_main.pnl_hörbeispiele_header.Visible = False

        'Schlussbildungen
        frm_main.pnl_schlussbildungen_toolbar.Visible = False
        frm_main.pnl_schlussbildungen_anzeige.Visible = False
        frm_main.pnl_schlussbildungen_eingabe.Visible = False
        frm_main.pnl_schlussbildungen_anzeige.Location = New Point(1200, frm_main.pnl_schlussbildungen_anzeige.Location.Y)
        frm_main.pnl_schlussbildungen_toolbar.Location = New Point(1200, frm_main.pnl_schlussbildungen_toolbar.Location.Y)
        frm_main.pnl_schlussbildungen_eingabe.Location = New Point(1200, frm_main.pnl_schlussbildungen_eingabe.Location.Y)

        ' Clears the separate Tonsatz editor form as well, not only frm_main.
        frm_tonsatzeditor.Tonsatzeditor_Zurücksetzen()

        ' The print button and its separator end up visible, whatever state the exercises left
        ' them in.
        frm_main.btn_drucken.Visible = True
        frm_main.ToolStripSeparator5.Visible = True
    End Sub
    ''' <summary>
    ''' Returns two footer lines for printed pages, at index 0 and index 1. The second line ends
    ''' with today's date from Get_Date_DDMMYYYY, so the text changes from day to day.
    ''' </summary>
    Function Get_Print_SideText() As String()
        Dim output(1) As String
        output(0) = "© 2012 by SyleLin / v. 1.1.0 / " & Übersetzen(427)
        output(1) = "http://www.notentrainer.example / " & Get_Date_DDMMYYYY()
        Return output
    End Function
    ''' <summary>
    ''' Maps a task type number from 0 to 21 to its display name, mostly through Übersetzen entries.
    ''' Types 15, 16, 20 and 21 use fixed German text, and any other number returns an empty string.
    ''' Each If is checked on its own, but the numbers differ, so at most one branch matches.
    ''' </summary>
    Function Get_Aufgabenname(ByVal TypNr As Integer) As String
        Dim output As String = ""

        If TypNr = 0 Then
            output = Übersetzen(94)
        End If
        If TypNr = 1 Then
            output = Übersetzen(141)
        End If
        If TypNr = 2 Then
            output = Übersetzen(428)
        End If
        If TypNr = 3 Then
            output = Übersetzen(219)
        End If
        If TypNr = 4 Then
            output = Übersetzen(78)
        End If
        If TypNr = 5 Then
            output = Übersetzen(137)
        End If
        If TypNr = 6 Then
            output = Übersetzen(132)
        End If
        If TypNr = 7 Then
            output = Übersetzen(128)
        End If
        If TypNr = 8 Then
            output = Übersetzen(120)
        End If
        If TypNr = 9 Then
            output = Übersetzen(213)
        End If
        If TypNr = 10 Then
            output = Übersetzen(218)
        End If
        If TypNr = 11 Then
            output = Übersetzen(87)
        End If
        If TypNr = 12 Then
            output = Übersetzen(429)
        End If
        If TypNr = 13 Then
            output = Übersetzen(77)
        End If
        If TypNr = 14 Then
            output = Übersetzen(70)
        End If
        If TypNr = 15 Then
            output = "Transponierende Instrumente"
        End If
        If TypNr = 16 Then
            output = "Tonarten ablesen"
        End If
        If TypNr = 17 Then
            output = Übersetzen(10)
        End If
        If TypNr = 18 Then
            output = Übersetzen(129)
        End If
        If TypNr = 19 Then
            output = Übersetzen(40)
        End If
        If TypNr = 20 Then
            output = "Schlussbildungen"
        End If
        If TypNr = 21 Then
            output = "Generalbass"
        End If

        Return output
    End Function
    ''' <summary>
    ''' Returns the fixed German instruction for listening task 0 or 1. Any other ID gives an empty
    ''' string.
    ''' </summary>
    Function Get_Aufgabenstellung_Hören(ByVal Aufg_ID As Integer) As String
        Dim output As String = ""
        If Aufg_ID = 0 Then
            output = "Treffen Sie eine Aussage darüber, ob im gewählten Ausschnitt die Tonika, Subdominante, Dominante oder eine deren Parallelen zu hören ist."
        End If

        If Aufg_ID = 1 Then
            output = "Treffen Sie eine Aussage darüber, welches Instrument im gewählten Ausschnitt die Melodieführung übernimmt."
        End If
        Return output
    End Function
    ''' <summary>
    ''' Turns each pixel of the given bitmap white or black in place and returns that same bitmap,
    ''' so the caller's image is changed. The tolerance must lie between -1 and 1, otherwise
    ''' ArgumentOutOfRangeException is thrown. Positive values lower the threshold and produce more
    ''' white.
    ''' </summary>
    Public Function PureBW(ByVal image As Bitmap, Optional ByVal Mode As BWMode = BWMode.By_Lightness, Optional ByVal tolerance As Single = 0.0F) As Bitmap
        If tolerance > 1 Or tolerance < -1 Then
            Throw New ArgumentOutOfRangeException
        Else
            Dim x As Integer
            Dim Y As Integer
            Dim PixelColor As Color
            ' GetPixel and SetPixel are called once per pixel, so the cost grows with width times
            ' height.
            For x = 0 To image.Width - 1
                For Y = 0 To image.Height - 1
                    PixelColor = image.GetPixel(x, Y)
                    If Mode = BWMode.By_RGB_Value Then
                        ' CInt widens the first Byte so that the sum is computed in Integer
                        ' arithmetic; adding three Bytes as Byte would overflow past 255. The
                        ' threshold is 383 minus tolerance times 383. With tolerance 0, the color
                        ' (200, 200, 0) sums to 400 and turns white. With tolerance 0.5 the
                        ' threshold is 191.5, and with -1 it is 766, so every pixel turns black.
                        If CInt(PixelColor.R) + PixelColor.G + PixelColor.B > 383.0F - tolerance * 383.0F Then
                            image.SetPixel(x, Y, Color.White)
                        Else
                            image.SetPixel(x, Y, Color.Black)
                        End If
                    Else
                        ' GetBrightness gives HSL lightness from 0 to 1, and the threshold is 0.5
                        ' minus half the tolerance. Tolerance -1 gives a threshold of 1.0, so
                        ' nothing is strictly brighter and every pixel turns black. Tolerance 1
                        ' gives 0, so every pixel except pure black turns white.
                        If PixelColor.GetBrightness > 0.5 - tolerance / 2 Then
                            image.SetPixel(x, Y, Color.White)
                        Else
                            image.SetPixel(x, Y, Color.Black)
                        End If
                    End If
                Next
            Next
        End If
        ' Reached only when the tolerance passed the range check. It hands back the same object
        ' that was passed in.
        Return image
    End Function
End Module
