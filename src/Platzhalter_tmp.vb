' TEMPORARY: removed before landing. Each part is replaced by the real routine in its own file.
Module Platzhalter_tmp
    Sub mel_Vorbereiten()
    End Sub
    Sub Rhythmus_Vorbereiten()
    End Sub
End Module
