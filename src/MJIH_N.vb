''' <summary>
''' The MJ table's hentaigana (kana supplement), as KanaSplit_N reads them. A small sample in the
''' real format; hentaigana have no stroke count.
''' </summary>
Module MJIH_N
    Public TextData As String =
        "1,MJ090001,U+1B002,,,,,あ,安,,,,/" &
        "2,MJ090002,U+1B003,,,,,あ,愛,,,,"
End Module
