''' <summary>
''' The MJ table's kanji, as MJSplit_N reads them: records on "/", fields on ",". A small sample in
''' the real format.
''' </summary>
Module MJ602_N
    Public TextData As String =
        "1,MJ007416,U+845B,845B_E0100,,,,カツ,カチ,くず,かずら,12,艸/" &
        "2,MJ007417,,845B_E0101,,,,カツ,カチ,くず,かずら,13,艸/" &
        "3,MJ007418,,845B_E0102,,,,カツ,カチ,くず,かずら,13,艸/" &
        "4,MJ057400,U+20BB7,20BB7_E0100,,,,キチ,キツ,よし,,6,口/" &
        "5,MJ057401,,20BB7_E0101,,,,キチ,キツ,よし,,6,口"
End Module
