''' <summary>
''' The DWPI明朝 font's own glyphs, as GJSplit_N reads them; field 1 is the font's glyph name. A
''' small sample in the real format.
''' </summary>
Module DWPI_N
    Public TextData As String =
        "1,DWPI000001,,845B_E0103,,,,カツ,カチ,くず,かずら,13,艸"
End Module
