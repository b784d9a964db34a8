Module md_serial
    Public Function Check_Serial(ByVal Seriennummer As String) As Boolean
        Check_Serial = False
        'Genau 5 Blöcke, die je 4 Zeichen lang sind
        Dim Strf() As String = Seriennummer.Trim.Split("-")
        If Strf.Length <> 5 Then
            Exit Function
        Else
            Dim i As Integer = 0
            For i = 1 To 4
                If Strf(i).Length <> 4 Then Exit Function
            Next
            If Strf(0) = "MSL10" Then
                i = 0
                If Quersumme(Strf(1)) <> 13 Then Exit Function
                If Quersumme(Strf(2)) <> 25 Then Exit Function
                If Quersumme(Strf(3)) <> 7 Then Exit Function
                If (Val(Strf(4)) Mod 13) <> 0 Then Exit Function
                Check_Serial = True
            End If

        End If
    End Function

    Public Function Create_Serial() As String
        Dim Zufall As Random = New Random()
        Dim tmp As String
        Create_Serial = ""

        Create_Serial = Create_Serial & "MSL10-"
        Randomize()

        Do
            tmp = Zufall.Next(1000, 9999).ToString
        Loop Until Quersumme(tmp) = 13
        Create_Serial = Create_Serial & tmp & "-"

        Do
            tmp = Zufall.Next(1000, 9999).ToString
        Loop Until Quersumme(tmp) = 25
        Create_Serial = Create_Serial & tmp & "-"

        Do
            tmp = Zufall.Next(1000, 9999).ToString
        Loop Until Quersumme(tmp) = 7
        Create_Serial = Create_Serial & tmp & "-"

        Do
            tmp = Zufall.Next(1000, 9999).ToString
        Loop Until Val(tmp) Mod 13 = 0
        Create_Serial = Create_Serial & tmp

    End Function

    Private Function Quersumme(ByVal Zahl As String) As Long
        Dim i As Integer = 0
        Quersumme = 0
        For i = 1 To Zahl.Length
            Quersumme = Quersumme + Val(Mid(Zahl, i, 1))
        Next
    End Function
End Module


'Berechnung:
'13/25/7 sind vorgegebene Zahlen
';1000-9999 um 4 Zeichen zu erhalten
';Code generieren

'Quersumme des ersten Blocks soll 13 ergeben

'Quersumme des zweiten Blocks soll 25 ergeben

'Quersumme des dritten Blocks soll 7 ergeben

'Der vierte Block soll restlos durch 13 teilbar sein
