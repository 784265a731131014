''' <summary>
''' Kana with a combining voiced or semi-voiced mark (U+3099, U+309A), as DakutenSplit_N reads them.
''' They have no single UCS, so field 2 is empty and field 3 holds the sequence. A small sample in
''' the real format.
''' </summary>
Module DAKUTEN_N
    Public TextData As String =
        "1,DK000001,,304B_3099,,,,が,,,,,/" &
        "2,DK000002,,304B_309A,,,,か゚,,,,,/" &
        "3,DK000003,,1B002_3099,,,,あ゙,安,,,,"
End Module
