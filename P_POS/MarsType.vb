''' <summary>
''' Values of Satir.Mars: a line with CikartilacaklaraEkle (2) has already been sent to the
''' kitchen printers (Pos_ekrani.7 moves lines from 1 to 2 when it prints them).
''' </summary>
Public Enum MarsType
    CikartilacaklaraEkle = 2
End Enum
