' TEMPORARY: removed before landing. Each part is replaced by the real routine in its own file.
Module Platzhalter_tmp
End Module
