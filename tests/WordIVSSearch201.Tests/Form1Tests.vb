<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Each job of Form1 once, run as the program joins it, then the rules the jobs rest on.</summary>
Public Class Form1Tests
    ''' <summary>
    ''' Each selector is one surrogate pair, two UTF-16 units, as Word's Selection counts them, so a
    ''' kanji plus its selector spans three units.
    ''' </summary>
    Private Const E0100 As String = ChrW(&HDB40) & ChrW(&HDD00)
    Private Const E0101 As String = ChrW(&HDB40) & ChrW(&HDD01)
    Private Const E0102 As String = ChrW(&HDB40) & ChrW(&HDD02)
    Private Const Yoshi As String = ChrW(&HD842) & ChrW(&HDFB7)          ' U+20BB7
    Private Const Hentaigana As String = ChrW(&HD82C) & ChrW(&HDC02)     ' U+1B002
    ' 葛 + U+E0101 between A and B; the cursor after the selector is at 4.
    Private Const Doc As String = "A葛" & E0101 & "B"

    <Fact>
    Public Sub Start_LoadsAllFourTablesShowsManualAndEnablesOnlyOpenAndEnd()
        Using ui As New Ui()
            Dim f = ui.Form
            ' MJ602_N 5 + MJIH_N 2 (no stroke count) + DAKUTEN_N 3 + DWPI_N 1 records.
            Assert.Equal(11, GetType(Form1).GetField("index", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
            ' The manual label sits inside Panel1 and mentions the 検索 button.
            Assert.Same(f.Panel1, f.LB_Manual.Parent)
            Assert.Contains("[検索]", f.LB_Manual.Text)
            ' Before any document is open, only BT_WordOpen and BT_End accept clicks.
            Assert.Equal({True, False, False, True}, {f.BT_WordOpen.Enabled, f.BT_WordIVSSearch.Enabled, f.BT_WordClose.Enabled, f.BT_End.Enabled})
            ' Loading the tables raises no message box.
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Open_ShowsTheDocumentInWordAndEnablesSearchAndClose()
        Using ui As New Ui()
            ' Open writes Doc to a temporary file, and Ui answers the file dialog with that path.
            ui.Open(Doc)
            Dim f = ui.Form
            Assert.Equal(Doc, ui.WordText)
            ' Once a document is open, the enabled set flips: opening and ending are off, and
            ' searching and closing are on.
            Assert.Equal({False, True, True, False}, {f.BT_WordOpen.Enabled, f.BT_WordIVSSearch.Enabled, f.BT_WordClose.Enabled, f.BT_End.Enabled})
        End Using
    End Sub

    <Fact>
    Public Sub Search_ListsVariantsHighlightsCurrentAndSelectsItInWord()
        Using ui As New Ui()
            ui.Open(Doc)
            ' Cursor 4 sits after the selector, so 検索 reads 葛 plus U+E0101 as one character.
            ui.Search(4)
            Assert.Equal("845B_E0101", ui.Form.TB_Unicode.Text)
            Assert.Equal("MJ007417", ui.Form.TB_MJNumber.Text)
            ' Three rows come from MJ602_N's 845B records, and the fourth, ending in the pair for
            ' U+E0103, comes from DWPI_N.
            Assert.Equal({"葛", "葛" & E0101, "葛" & E0102, "葛" & ChrW(&HDB40) & ChrW(&HDD03)}, ui.Glyphs.Select(Function(l) l.Text))
            Assert.Equal("葛" & E0101, ui.Glyphs.Single(Function(l) l.BackColor = Color.Yellow).Text)
            ' The selection covers 葛 at 1 and its two-unit selector, ending at 1 + 3 = 4.
            Assert.Equal({1, 4}, {ui.Word.Selection.Start, ui.Word.Selection.End})
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Search_ListsEveryVariantWhenThereAreMoreThanTwenty()
        ' The table is a shared module field, so this test swaps it and restores it in Finally.
        ' The assembly attribute runs tests one at a time, so no other test sees the swap.
        Dim table = MJ602_N.TextData
        ' 21 records of 一 (U+4E00) with the selectors U+E0100 to U+E0114.
        MJ602_N.TextData = String.Join("/", Enumerable.Range(0, 21).Select(Function(i) $"{i},MJ{i},,4E00_{Hex(&HE0100 + i)},,,,,,,,,"))
        Try
            Using ui As New Ui()
                ui.Open("一" & E0100)
                ' Cursor 3 is 一 (one unit) plus the two-unit selector.
                ui.Search(3)
                ' All 21 variants are listed, not just the first twenty.
                Assert.Equal(21, ui.Glyphs.Length)
                Assert.Equal("一" & ChrW(&HDB40) & ChrW(&HDD14), ui.Glyphs.Last().Text)
                Assert.Empty(ui.Messages)
            End Using
        Finally
            MJ602_N.TextData = table
        End Try
    End Sub

    <Fact>
    Public Sub LeftButtonOnGlyph_ReplacesTheCharacterInWordAndMovesTheHighlight()
        Using ui As New Ui()
            ui.Open(Doc)
            ui.Search(4)
            ' Row 2 holds 葛 plus U+E0102, and a left press writes it over the selected span 1 to 4
            ' in Word.
            Ui.Press(ui.Glyphs(2), MouseButtons.Left)
            Assert.Equal("A葛" & E0102 & "B", ui.WordText)
            ' Each highlighted row maps to its index and the rest are dropped, so row 2 is the
            ' only yellow row.
            Assert.Equal({2}, ui.Glyphs.Select(Function(l, i) If(l.BackColor = Color.Yellow, i, -1)).Where(Function(i) i >= 0))
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnGlyph_CollapsesWordSelectionToItsStart()
        Using ui As New Ui()
            ui.Open(Doc)
            ui.Search(4)
            ' Pressing the plain 葛 row shrinks the three-unit span to one unit, leaving A葛B.
            Ui.Press(ui.Glyphs(0), MouseButtons.Left)
            Ui.Raise(ui.Glyphs(0), "OnDoubleClick", EventArgs.Empty)
            Assert.Equal("A葛B", ui.WordText)
            ' After the double click, the selection is empty at 1, where 葛 begins.
            Assert.Equal({1, 1}, {ui.Word.Selection.Start, ui.Word.Selection.End})
        End Using
    End Sub

    ''' <summary>Both cells of a row carry the menu: the glyph and its info label (MJ number, UCS, IVS).</summary>
    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub RightClickCopy_PutsThatRowsVariantOnTheClipboardAndLeavesWordAsItIs(column As Integer)
        Using ui As New Ui()
            ui.Open(Doc)
            ui.Search(4)
            ' The first copy takes row 0. The second, on row 2's glyph or info label, overwrites
            ' it, so the clipboard ends with row 2's variant.
            ui.Copy(ui.Glyphs(0))
            ui.Copy(ui.Form.TableLayoutPanel1.GetControlFromPosition(column, 2))
            Assert.Equal("葛" & E0102, Clipboard.GetText())
            ' Each copy shows one confirmation box.
            Assert.Equal({"コピーしました。", "コピーしました。"}, ui.Messages)
            ' Copying does not change Word's text.
            Assert.Equal(Doc, ui.WordText)
        End Using
    End Sub

    <Theory>
    <InlineData("Yes", "A葛B")>
    <InlineData("No", Doc)>
    Public Sub Close_AsksToSaveThenClosesWordAndResetsTheButtons(answer As String, savedText As String)
        Using ui As New Ui()
            Dim path = ui.Open(Doc)
            ui.Search(4)
            ' The left press on row 0 turns the document into A葛B. Yes then saves that text, and
            ' No leaves the file as Doc.
            Ui.Press(ui.Glyphs(0), MouseButtons.Left)
            ' The answer is queued before the click because PerformClick waits inside the modal
            ' box until Ui's timer answers it from the queue.
            ui.Answers.Enqueue(answer)
            ui.Form.BT_WordClose.PerformClick()
            Dim f = ui.Form
            Assert.Equal({"保存しますか？"}, ui.Messages)
            Assert.Equal(savedText, File.ReadAllText(path))
            ' No Word window remains.
            Assert.Null(ui.WordText)
            Assert.Equal({True, False, False, True}, {f.BT_WordOpen.Enabled, f.BT_WordIVSSearch.Enabled, f.BT_WordClose.Enabled, f.BT_End.Enabled})
        End Using
    End Sub

    <Fact>
    Public Sub Close_Cancel_LeavesWordTheUnsavedEditAndTheButtonsAsTheyWere()
        Using ui As New Ui()
            Dim path = ui.Open(Doc)
            ui.Search(4)
            Ui.Press(ui.Glyphs(0), MouseButtons.Left)
            ' Cancel keeps Word open with the unsaved A葛B and leaves the file as first written.
            ui.Answers.Enqueue("Cancel")
            ui.Form.BT_WordClose.PerformClick()
            Dim f = ui.Form
            Assert.Equal("A葛B", ui.WordText)
            Assert.Equal(Doc, File.ReadAllText(path))
            Assert.Equal({False, True, True, False}, {f.BT_WordOpen.Enabled, f.BT_WordIVSSearch.Enabled, f.BT_WordClose.Enabled, f.BT_End.Enabled})
            ' Cursor 2 follows the bare 葛, so a search that still yields 845B shows the document
            ' stayed usable.
            ui.Search(2)
            Assert.Equal("845B", f.TB_Unicode.Text)
            ' Only the save question appeared; the search added no message.
            Assert.Equal({"保存しますか？"}, ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub End_EndsTheProgram()
        Using ui As New Ui()
            ui.Form.BT_End.PerformClick()
            ' BT_End closes and disposes the form.
            Assert.True(ui.Form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheWindow_ClosesTheDocumentUnsavedAndQuitsWord()
        Using ui As New Ui()
            Dim path = ui.Open(Doc)
            ui.Search(4)
            Ui.Press(ui.Glyphs(0), MouseButtons.Left)
            ' Closing the form asks nothing: the edit is dropped and Word's window goes away.
            ui.Form.Close()
            Assert.Equal(Doc, File.ReadAllText(path))
            Assert.Null(ui.WordText)
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub VersionLink_OpensFormVersionWithTheToolsNameAndVersion()
        Using ui As New Ui()
            ' Raises the click on the label's first link, as a user would.
            Ui.Raise(ui.Form.LLabel_Version, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(ui.Form.LLabel_Version.Links(0)))
            ' Exactly one Form_Version is open, and its label repeats Form1's title.
            Assert.Equal(ui.Form.Text, Application.OpenForms.OfType(Of Form_Version).Single().LB_Version.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("845B_E0101", "MJ007417")>
    <InlineData("845B", "MJ007416")>
    <InlineData("9999", "MJ999999")>
    Public Sub UnicodeToMJNum_LooksUpTheTypedCodeByIVSOrByUCS(code As String, mjNumber As String)
        ' An IVS code finds the record with that code in field 3. A bare 845B gives MJ007416,
        ' whose field 2 is U+845B. A code in no table yields MJ999999.
        Using ui As New Ui()
            ui.Form.TB_Unicode.Text = code
            ui.Form.BT_UnicodeToMJNum.PerformClick()
            Assert.Equal(mjNumber, ui.Form.TB_MJNumber.Text)
        End Using
    End Sub

    ''' <summary>Each way 検索 reads the character before the cursor.</summary>
    <Theory>
    <InlineData("A葛B", 2, 1, "845B", "MJ007416", "MJ007416", 4)>
    <InlineData(Yoshi, 2, 0, "20BB7", "MJ057400", "MJ057400", 2)>
    <InlineData(Yoshi & E0101, 4, 0, "20BB7_E0101", "MJ057401", "MJ057401", 2)>
    <InlineData(Hentaigana, 2, 0, "1B002", "MJ090001", "MJ090001", 2)>
    <InlineData("か" & ChrW(&H3099), 2, 0, "304B_3099", "DK000001", "????????", 2)>
    <InlineData(Hentaigana & ChrW(&H3099), 3, 0, "1B002_3099", "DK000003", "????????", 2)>
    Public Sub Search_ReadsTheSequenceBeforeTheCursor(text As String, cursor As Integer, start As Integer, code As String, mjNumber As String, listed As String, rows As Integer)
        ' start and cursor bound the sequence that is read: 葛 in A葛B is 1 to 2, Yoshi is 0 to 2,
        ' Yoshi with a selector is 0 to 4, and hentaigana plus U+3099 is 0 to 3.
        Using ui As New Ui()
            ui.Open(text)
            ui.Search(cursor)
            Assert.Equal(code, ui.Form.TB_Unicode.Text)
            Assert.Equal(mjNumber, ui.Form.TB_MJNumber.Text)
            ' listed is looked for in the list box's first item; the dakuten sequences show
            ' ???????? there instead of their DK number.
            Assert.Contains(listed, CStr(ui.Form.ListBox1.Items(0)))
            Assert.Equal(rows, ui.Glyphs.Length)
            ' The highlighted row is exactly the text between start and cursor.
            Assert.Equal(text.Substring(start, cursor - start), ui.Glyphs.Single(Function(l) l.BackColor = Color.Yellow).Text)
            Assert.Equal({start, cursor}, {ui.Word.Selection.Start, ui.Word.Selection.End})
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Theory>
    <InlineData("葛", 0, "カーソルは文字の右側に置きます。")>
    <InlineData("葛" & E0100 & E0101, 5, "IVSが重なっているため修正が必要です。")>
    <InlineData(E0101 & "B", 2, "カーソルの前が文字(一文字)ではありません。")>
    Public Sub Search_ShowsItsMessageWhenTheCursorIsNotAfterOneCharacter(text As String, cursor As Integer, message As String)
        Using ui As New Ui()
            ui.Open(text)
            ' In each case the cursor does not follow a single character: at 0 nothing precedes
            ' it, at 5 two selectors are stacked (1 + 2 + 2), and at 2 a selector has no base
            ' character.
            ui.Search(cursor)
            Assert.StartsWith(message, ui.Messages.Single())
            ' A refused search leaves Word's text as it was.
            Assert.Equal(text, ui.WordText)
        End Using
    End Sub
End Class
