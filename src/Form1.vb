' Looks up the character just before the cursor in a Word document opened through Office interop,
' lists every catalogue entry that shares its leading code, and lets the user write a chosen glyph
' back over it or copy it. At load, four comma- and slash-delimited text blocks are parsed into
' arrayMJGJ and arrayBushuKakuYomi, appended in order through the shared index. A search click
' collapses Word's selection and calls Word_SelectionStart_Unicode, which reads back one to four
' UTF-16 units, builds an underscore-joined hex sequence and selects that span. The matches are
' copied into the parallel mj* arrays and drawn as label rows; a left click on a glyph label
' writes it into the still-selected span. wdApp and wdDoc are shared by the open, close, end and
' closing handlers, and the button states let a document be opened only while none is held.
Imports Convert = System.Convert
Imports System.Text
Imports System.Linq
Imports System.Text.Encoding
Imports Microsoft.Office.Interop

Public Class Form1
    ''' <summary>
    ''' Next free slot in arrayMJGJ and arrayBushuKakuYomi. The four split methods share it so each
    ''' block is appended after the previous one; it is not reset anywhere in this form.
    ''' </summary>
    Private index As Integer = 0
    ''' <summary>
    ''' One entry per record from all four text blocks, in load order; the lookup and search
    ''' functions scan it with LINQ.
    ''' </summary>
    Private arrayMJGJ() As MJGJ
    Private arrayBushuKakuYomi() As BushuKakuYomi

    'Word Documents
    Private wdApp As Word.Application
    Private wdDocs As Word.Documents
    ''' <summary>
    ''' Document opened by BT_WordOpen_Click. Every release sets it to Nothing, so the Nothing
    ''' checks in the close handlers tell whether it is still live.
    ''' </summary>
    Private wdDoc As Word.Document
    Private wdDoc1 As Word.Document
    Private blWdApp As Boolean = False

    ''' <summary>
    ''' Copy of TB_Unicode after a read, either one hex code such as "4E00" or an underscore-joined
    ''' sequence such as "4E00_3099".
    ''' </summary>
    Private CharacterUnicode As String = ""
    ''' <summary>
    ''' Number found for CharacterUnicode; AddRowsToTable_IVS highlights the row whose mjMJ equals
    ''' it.
    ''' </summary>
    Private MJGJNumber As String = ""
    ''' <summary>
    ''' Font family for the glyph and detail labels of the result table.
    ''' </summary>
    Private strFontName As String = "DWPI明朝"
    ''' <summary>
    ''' arrayCharacter, arrayUnicode, arrayMJUnicode and arrayMJNumber are parallel with arrayStart
    ''' and arrayEnd, indexed by count. The search click sizes each to one slot before every read.
    ''' </summary>
    Private arrayCharacter() As String
    Private arrayUnicode() As String
    Private arrayMJUnicode() As String
    Private arrayMJNumber() As String

    ''' <summary>
    ''' arrayStart holds the cursor offset just after the character and arrayEnd the offset of its
    ''' first unit; the Word selection is set from arrayEnd(0) to arrayStart(0).
    ''' </summary>
    Private arrayStart() As Integer
    Private arrayEnd() As Integer
    ''' <summary>
    ''' Index of the next slot in the read arrays. It is reset to 0 on each read, so only slot 0 is
    ''' written.
    ''' </summary>
    Private count As Integer = 0
    Private intSearchCount As Integer = 0
    ''' <summary>
    ''' mjID through mjChar are parallel result arrays from UnicodeIVSSearch5. Index N matches table
    ''' row N and the number in the label name "LabelN".
    ''' </summary>
    Private mjID() As String
    Private mjUnicode() As String
    Private mjMJ() As String
    Private mjKoseki() As String
    Private mjJuuki() As String

    Private mjUCS() As String
    Private mjIVS() As String
    Private mjChar() As String
    ''' <summary>
    ''' Start offset of the selected character span after a read.
    ''' </summary>
    Private intCharacterStart As Integer = 0
    Private intStartPoint As Integer = 0
    Private intEndPoint As Integer = 1
    ''' <summary>
    ''' Set by Word_SelectionStart_Unicode when no usable character was read, so that the search
    ''' click clears the panel instead of drawing rows. The search click resets it.
    ''' </summary>
    Private blError As Boolean = False

    Private LA_Index As Integer = 0
    Private LBB_Index As Integer = 0
    Private LChar_Index As Integer = 0
    ''' <summary>
    ''' LA holds the glyph column and LB the detail column, one label per result row.
    ''' </summary>
    Private LA() As Label
    Private LB() As Label
    ''' <summary>
    ''' Label most recently clicked in the glyph column.
    ''' </summary>
    Dim LA_T As Label
    ''' <summary>
    ''' Label currently shown with a yellow background, either from table creation or from the last
    ''' click. The next click restores its colour.
    ''' </summary>
    Dim LA_L As Label
    Private blDoubleClick As Boolean = False

    Private intCharStart As Integer = 0

    ''' <summary>
    ''' Row of the label that opened the context menu; set in ContextMenuStrip1_Opening and read by
    ''' TSM_CharacterCopy_Click.
    ''' </summary>
    Private intTargetLabelIndex As Integer

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The catalogue is parsed before any search can run; the search button stays disabled
            ' until a document is opened.
            MJGJSplit_N()
            TableLayoutPanel_Create()
            LBPCreate()

            ' Starting state: only open and end can be used, and open has focus.
            BT_WordIVSSearch.ForeColor = Color.DarkRed
            BT_WordOpen.Enabled = True
            BT_WordClose.Enabled = False
            BT_End.Enabled = True
            BT_WordIVSSearch.Enabled = False
            BT_WordOpen.Focus()
        Catch ex As Exception
            '例外が発生した時の処理       
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Styles LB_Manual and places it in Panel1. It stays there until the first result table,
    ''' because AddRowsToTable_IVS clears Panel1 before adding the table.
    ''' </summary>
    Private Sub LBPCreate()
        Try
            With LB_Manual
                .Name = "LabelProcessA"
                ' AutoSize below is True, so the label takes the size of its text rather than this
                ' fixed size.
                .Size = New Size(480, 590)
                .TextAlign = ContentAlignment.TopLeft
                .BackColor = .BackColor
                .BorderStyle = BorderStyle.None
                .AutoSize = True '文字の長さでサイズが自動的に決まる
                .Font = New Font("Yu Gothic UI", 9.2, FontStyle.Regular)
                .ForeColor = Color.DarkGreen
                .Cursor = Cursors.Default
                .Enabled = True
                Panel1.Controls.Add(LB_Manual)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the two-column result table. RowCount starts at 0, so rows come only from
    ''' AddRowsToTable_IVS.
    ''' </summary>
    Private Sub TableLayoutPanel_Create()
        Try
            Panel1.AutoScroll = True 'スクロール
            With TableLayoutPanel1
                '列数の指定
                .ColumnCount = 2
                '行数の指定
                .RowCount = 0
                'パネルにフィットするように
                .AutoSize = True
                ' GrowAndShrink with Dock Top lets the table take the height of its rows, so
                ' Panel1's AutoScroll shows a scrollbar once the rows pass the panel's height.
                .AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
                .Dock = DockStyle.Top
            End With
            'TableLayoutPan1の列を設定する
            'TableLayoutPanel1の列スタイルをいったんクリア
            TableLayoutPanel1.ColumnStyles.Clear()
            '列スタイルをColumnCountプロパティの数だけ追加する
            Dim i As Integer
            ' Column 0 (the glyph, 132 px) and column 1 (the detail text, 264 px) are the cells
            ' AddRowsToTable_IVS fills with LA and LB.
            For i = 1 To TableLayoutPanel1.ColumnCount
                If i = 1 Then
                    TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 132))
                Else
                    TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 264))
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' MJSplit_N must run first because it alone creates the two arrays. The other three grow them
    ''' with UBound and ReDim Preserve, and UBound throws on an array that does not exist yet. Each
    ''' method has its own Try, so a failing block does not stop the blocks after it.
    ''' </summary>
    Private Sub MJGJSplit_N()
        Try
            MJSplit_N()
            KanaSplit_N()
            DakutenSplit_N()
            GJSplit_N()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub MJSplit_N()
        Try
            ' Records are separated by "/" and fields by ","; only carriage returns are stripped.
            ' A record needs at least 13 fields (indexes 0 to 12), or the indexing throws and ends
            ' this block's loop at that record.
            Dim arrayTemp As String() = MJ602_N.TextData.Replace(vbCr, "").Split("/"c)
            ' ReDim without Preserve sizes both arrays to exactly this block's record count and
            ' discards any earlier contents.
            ReDim arrayMJGJ(arrayTemp.Length - 1)
            ReDim arrayBushuKakuYomi(arrayTemp.Length - 1)
            For i As Integer = 0 To arrayTemp.Length - 1
                Dim SubString As String() = arrayTemp(i).Split(","c)
                ' Field 0 becomes dicID and field 1 dicMJ. Fields 2 and 3 are kept separately as
                ' dicUCS and dicIVS and also joined as field2 & "_:U+" & field3 into dicUnicode,
                ' the string UnicodeIVSSearch5 matches with Like.
                arrayMJGJ(index) = New MJGJ(SubString(0), SubString(1), SubString(2) & "_:U+" & SubString(3), SubString(2), SubString(3), SubString(4), SubString(5))
                ' Reading fields 7 to 10 are joined so every token sits between underscores; for
                ' example, a, b, empty, d gives "_a_b__d_".
                Dim strYomi As String = "_" & SubString(7) & "_" & SubString(8) & "_" & SubString(9) & "_" & SubString(10) & "_"
                ' "・" separators become underscores, and the result is wrapped in underscores
                ' below, so this list uses the same token delimiter as the readings.
                Dim strBushu As String = SubString(12).Replace("・", "_")
                Dim intKaku As Integer = 0
                ' An empty stroke field becomes "0", both in the string form "_0_" and in intKaku.
                ' A non-empty field is converted to Integer implicitly, and non-numeric text
                ' throws.
                If SubString(11) = "" Then
                    SubString(11) = "0"
                    intKaku = 0
                Else
                    intKaku = SubString(11)
                End If
                arrayBushuKakuYomi(index) = New BushuKakuYomi(SubString(0), SubString(1), SubString(2), SubString(3), "_" & strBushu & "_", "_" & SubString(11) & "_", strYomi, intKaku)
                index += 1
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub KanaSplit_N()
        Try
            Dim arrayTemp As String() = MJIH_N.TextData.Replace(vbCr, "").Split("/"c)
            ' Grows both arrays by this block's record count. For example, UBound 2 (three
            ' entries) plus four records gives UBound 2 + 1 + 4 - 1 = 6, which is seven slots,
            ' with index continuing at 3.
            ReDim Preserve arrayMJGJ(UBound(arrayMJGJ) + 1 + arrayTemp.Length - 1)
            ReDim Preserve arrayBushuKakuYomi(UBound(arrayBushuKakuYomi) + 1 + arrayTemp.Length - 1)
            Dim strYomi As String
            Dim strBushu As String
            For i As Integer = 0 To arrayTemp.Length - 1
                Dim SubString As String() = arrayTemp(i).Split(","c)
                ' Same field layout and conversions as MJSplit_N.
                arrayMJGJ(index) = New MJGJ(SubString(0), SubString(1), SubString(2) & "_:U+" & SubString(3), SubString(2), SubString(3), SubString(4), SubString(5))
                strYomi = "_" & SubString(7) & "_" & SubString(8) & "_" & SubString(9) & "_" & SubString(10) & "_"
                strBushu = SubString(12).Replace("・", "_")
                Dim intKaku As Integer = 0
                If SubString(11) = "" Then
                    SubString(11) = "0"
                    intKaku = 0
                Else
                    intKaku = SubString(11)
                End If
                arrayBushuKakuYomi(index) = New BushuKakuYomi(SubString(0), SubString(1), SubString(2), SubString(3), "_" & strBushu & "_", "_" & SubString(11) & "_", strYomi, intKaku)
                index += 1
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub DakutenSplit_N()
        Try
            Dim arrayTemp As String() = DAKUTEN_N.TextData.Replace(vbCr, "").Split("/"c)
            ' Same growth as KanaSplit_N; these records follow those already loaded.
            ReDim Preserve arrayMJGJ(UBound(arrayMJGJ) + 1 + arrayTemp.Length - 1)
            ReDim Preserve arrayBushuKakuYomi(UBound(arrayBushuKakuYomi) + 1 + arrayTemp.Length - 1)
            Dim strYomi As String
            Dim strBushu As String
            For i As Integer = 0 To arrayTemp.Length - 1
                Dim SubString As String() = arrayTemp(i).Split(","c)
                arrayMJGJ(index) = New MJGJ(SubString(0), SubString(1), SubString(2) & "_:U+" & SubString(3), SubString(2), SubString(3), SubString(4), SubString(5))
                strYomi = "_" & SubString(7) & "_" & SubString(8) & "_" & SubString(9) & "_" & SubString(10) & "_"
                strBushu = SubString(12).Replace("・", "_")
                Dim intKaku As Integer = 0
                If SubString(11) = "" Then
                    SubString(11) = "0"
                    intKaku = 0
                Else
                    intKaku = SubString(11)
                End If
                arrayBushuKakuYomi(index) = New BushuKakuYomi(SubString(0), SubString(1), SubString(2), SubString(3), "_" & strBushu & "_", "_" & SubString(11) & "_", strYomi, intKaku)
                index += 1
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub GJSplit_N()
        Try
            Dim arrayTemp As String() = DWPI_N.TextData.Replace(vbCr, "").Split("/"c)
            ' Same growth as KanaSplit_N; this is the last block appended.
            ReDim Preserve arrayMJGJ(UBound(arrayMJGJ) + 1 + arrayTemp.Length - 1)
            ReDim Preserve arrayBushuKakuYomi(UBound(arrayBushuKakuYomi) + 1 + arrayTemp.Length - 1)
            Dim strYomi As String
            Dim strBushu As String
            For i As Integer = 0 To arrayTemp.Length - 1
                Dim SubString As String() = arrayTemp(i).Split(","c)
                arrayMJGJ(index) = New MJGJ(SubString(0), SubString(1), SubString(2) & "_:U+" & SubString(3), SubString(2), SubString(3), SubString(4), SubString(5))
                strYomi = "_" & SubString(7) & "_" & SubString(8) & "_" & SubString(9) & "_" & SubString(10) & "_"
                strBushu = SubString(12).Replace("・", "_")
                Dim intKaku As Integer = 0
                If SubString(11) = "" Then
                    SubString(11) = "0"
                    intKaku = 0
                Else
                    intKaku = SubString(11)
                End If
                arrayBushuKakuYomi(index) = New BushuKakuYomi(SubString(0), SubString(1), SubString(2), SubString(3), "_" & strBushu & "_", "_" & SubString(11) & "_", strYomi, intKaku)
                index += 1
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new Word instance and opens the chosen file in it. Open is disabled while a
    ''' document is held, so a second instance is not started over a live one.
    ''' </summary>
    Private Sub BT_WordOpen_Click(sender As Object, e As EventArgs) Handles BT_WordOpen.Click
        Dim ofd As New OpenFileDialog()

        ofd.Filter = "Wordファイル|*.doc;*.docx"

        ofd.Title = "Wordファイルを選択してください"

        If ofd.ShowDialog() = DialogResult.OK Then

            Try
                '開くボタンクリック
                'Wordを起動
                wdApp = New Word.Application
                ' Word is shown so the user can place the cursor after the character to search.
                wdApp.Visible = True
                'Word文書
                wdDoc = wdApp.Documents.Open(ofd.FileName)
                ' While a document is open, end is disabled, so the user closes Word through
                ' BT_WordClose_Click before exiting.
                BT_WordIVSSearch.BackColor = Color.BlanchedAlmond
                BT_WordOpen.Enabled = False
                BT_WordIVSSearch.Enabled = True
                BT_WordClose.Enabled = True
                BT_End.Enabled = False
                wdApp.Activate()
                BT_WordIVSSearch.Focus()
            Catch ex As Exception
                '例外が発生した時の処理
                MessageBox.Show(ex.Message)
                ' Word started but the document did not open: quit it, so a retry holds one instance.
                If wdDoc Is Nothing AndAlso wdApp IsNot Nothing Then
                    wdApp.Quit()
                    Runtime.InteropServices.Marshal.ReleaseComObject(wdApp)
                    wdApp = Nothing
                End If
            End Try

        Else
            ' Cancelling the dialog leaves Word and the button states as they were.
            Exit Sub
        End If
    End Sub

    Private Sub BT_WordClose_Click(sender As Object, e As EventArgs) Handles BT_WordClose.Click
        ' Asked before the Try, so that [キャンセル] returns without the Finally closing Word.
        Dim answer As DialogResult = DialogResult.None
        If wdDoc IsNot Nothing Then answer = MessageBox.Show("保存しますか？", "保存の確認(上書き保存)", MessageBoxButtons.YesNoCancel)
        If answer = DialogResult.Cancel Then Return
        Try

            '2025.2.16追加
            If wdDoc IsNot Nothing Then
                ' Yes saves over the opened file before closing; No closes without saving. Both
                ' quit the instance.
                Select Case answer
                    Case DialogResult.Yes    ' [はい]が選択された時
                        wdDoc.Save()
                        wdDoc.Saved = True
                        wdDoc.Close()
                        wdApp.Quit()
                    Case DialogResult.No     ' [いいえ]が選択された時
                        wdDoc.Close(False)
                        wdApp.Quit()
                End Select
                ' The references are released and set to Nothing, so in the normal path the
                ' Finally block finds nothing left to close.
                Runtime.InteropServices.Marshal.ReleaseComObject(wdDoc)
                Runtime.InteropServices.Marshal.ReleaseComObject(wdApp)
                wdDoc = Nothing
                wdApp = Nothing
            End If
            ' Returns the buttons to the starting state so another file can be opened.
            BT_WordIVSSearch.BackColor = Color.FromArgb(128, 255, 255, 255)
            BT_WordOpen.Enabled = True
            BT_WordIVSSearch.Enabled = False
            BT_WordClose.Enabled = False
            BT_End.Enabled = True
            BT_End.Focus()
        Catch ex As Exception
            '例外が発生した時の処理       
            MessageBox.Show(ex.Message)
        Finally

            ' 必ず Word を閉じる
            If wdDoc IsNot Nothing Then
                wdDoc.Close(False)   ' 変更を保存せず閉じる
                Runtime.InteropServices.Marshal.ReleaseComObject(wdDoc)
                wdDoc = Nothing
            End If

            ' Word アプリケーションを終了
            If wdApp IsNot Nothing Then
                wdApp.Quit()
                Runtime.InteropServices.Marshal.ReleaseComObject(wdApp)
                wdApp = Nothing
            End If

            ' GC によるゾンビプロセスの抑止
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub

    ''' <summary>
    ''' Application.Exit raises FormClosing, whose handler closes any documents and quits Word when
    ''' wdApp is set. The Finally block here then closes whatever wdDoc and wdApp still hold.
    ''' </summary>
    Private Sub BT_End_Click(sender As Object, e As EventArgs) Handles BT_End.Click
        Try
            System.Windows.Forms.Application.Exit()
        Catch ex As Exception
            '例外が発生した時の処理       
            MessageBox.Show(ex.Message)

        Finally

            If wdDoc IsNot Nothing Then
                wdDoc.Close(False)
                Runtime.InteropServices.Marshal.ReleaseComObject(wdDoc)
                wdDoc = Nothing
            End If

            If wdApp IsNot Nothing Then
                wdApp.Quit()
                Runtime.InteropServices.Marshal.ReleaseComObject(wdApp)
                wdApp = Nothing
            End If

            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub

    ''' <summary>
    ''' Closes every document in the instance without saving, then quits. The Finally block releases
    ''' wdApp even when closing failed part way.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Word の複数文書がある場合は閉じる
            If wdApp IsNot Nothing Then
                For Each doc As Word.Document In wdApp.Documents
                    doc.Close(False)
                Next
                wdApp.Quit()
            End If

        Catch ex As Exception
            MessageBox.Show("Word終了処理中にエラーが発生しました: " & ex.Message)

        Finally
            ' COM 参照を解放（必ず実行）
            If wdApp IsNot Nothing Then
                Runtime.InteropServices.Marshal.ReleaseComObject(wdApp)
                wdApp = Nothing
            End If
        End Try
    End Sub

    Private Sub BT_WordIVSSearch_Click(sender As Object, e As EventArgs) Handles BT_WordIVSSearch.Click
        Try
            '検索ボタン
            Dim wdSelect As Word.Selection = wdApp.Selection

            ' Collapsing the selection to its start makes the start and end read by
            ' Word_SelectionStart_Unicode equal, so its offsets count back from the cursor alone.
            wdSelect.End = wdSelect.Start

            ' One slot each is enough, because Word_SelectionStart_Unicode resets count to 0 and
            ' writes only slot 0.
            ReDim arrayCharacter(0)
            ReDim arrayUnicode(0)
            ReDim arrayMJUnicode(0)
            ReDim arrayMJNumber(0)

            ReDim arrayStart(0)
            ReDim arrayEnd(0)

            ' Writes the full sequence to TB_Unicode and the first code to TB_BaseCode, and
            ' selects the character's span in Word; on failure it sets blError instead.
            Word_SelectionStart_Unicode()
            CharacterUnicode = TB_Unicode.Text

            Dim strBaseCode As String = TB_BaseCode.Text
            ' For example, "4E00" is looked up as "U+4E00", and "4E00_3099" (longer than six
            ' characters) is looked up as a sequence.
            MJGJNumber = UnicodeToMJGJNumber(CharacterUnicode)
            TB_MJNumber.Text = MJGJNumber

            intSearchCount = 0
            ' With an empty base code no search runs, and intSearchCount stays 0, so the table is
            ' drawn with no rows.
            If strBaseCode <> "" Then
                UnicodeIVSSearch5(strBaseCode)
            End If

            ' Rows are drawn only after a good read; after a failed read the panel is emptied and
            ' the flag is cleared for the next click.
            If blError = False Then
                AddRowsToTable_IVS(intSearchCount)
            Else
                Panel1.Controls.Clear() '2024.12.19
                blError = False
            End If

            ' Returns focus to Word so the user can keep working there.
            wdApp.Activate()
        Catch ex As Exception
            '例外が発生した時の処理       
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the character just before the cursor by moving Word's selection over one to four
    ''' preceding units and turning each window into hex with Text2ByteCode. The code counts each
    ''' Word position step as one UTF-16 unit. strUnicode receives the first code of the sequence
    ''' and strBaseCode the code after it, and strVS joins them with "_". intChar records how many
    ''' units the whole character spans.
    ''' </summary>
    Private Sub Word_SelectionStart_Unicode()
        Try
            '2023.11.10

            If intStartPoint = intEndPoint Then
                MessageBox.Show("ダブルクリックして文字を確定してください。")
            End If

            ListBox1.Items.Clear()

            Dim strUnicode As String = ""
            Dim strBaseCode As String = ""
            Dim strUCS As String = ""
            Dim strVS As String = ""

            Dim utf16 As Encoding = BigEndianUnicode

            Dim wdSelect As Word.Selection = wdApp.Selection
            Dim intStart As Integer = wdSelect.Start
            Dim intEnd As Integer = wdSelect.End

            ' At offset 0 there is no character before the cursor to read.
            If intStart = 0 Then
                MessageBox.Show("カーソルは文字の右側に置きます。", "カーソル位置")
                blError = True
                TB_Unicode.Text = ""
                Exit Sub
            End If

            Dim strTemp As String
            Dim intChar As Integer = 0
            count = 0

            '1文字 
            wdSelect.Start = intStart - 1
            wdSelect.End = intEnd
            strTemp = wdSelect.Text
            Dim strStart_1 As String = Text2ByteCode(strTemp, utf16)
            ' A lone surrogate cannot be encoded by itself, so the encoder's replacement gives
            ' "FFFD". This marks the unit as the second half of a pair, so two units are read
            ' instead.
            If strStart_1 = "FFFD" Then
                '2文字
                wdSelect.Start = intStart - 2
                wdSelect.End = intEnd - 1
                Dim strStart_2 As String = wdSelect.Text
                Dim strTail_2 As String = Text2ByteCode(strStart_2, utf16)
                'カーソル位置まで(両端)
                wdSelect.Start = intStart - 2
                wdSelect.End = intEnd
                Dim strAll_2 As String = wdSelect.Text
                Dim strAll_2_Byte As String = Text2ByteCode(strAll_2, utf16)
                ' A pair whose bytes begin with "DB40DD" is taken as the trailing part of a
                ' sequence, and the code looks further back for the code it follows; any other
                ' pair is the character itself (the Else below).
                If strAll_2_Byte.IndexOf("DB40DD") = 0 Then
                    '3文字
                    wdSelect.Start = intStart - 3
                    wdSelect.End = intEnd - 2
                    Dim strStart_3 As String = wdSelect.Text
                    Dim strTail_3 As String = Text2ByteCode(strStart_3, utf16)
                    ' "FFFD" again means the leading code is itself a surrogate pair, occupying
                    ' the third and fourth units back.
                    If strTail_3 = "FFFD" Then
                        'カーソル位置まで(両端)
                        wdSelect.Start = intStart - 4
                        wdSelect.End = intEnd - 2
                        Dim strAll_4 As String = Text2ByteCode(wdSelect.Text, utf16)
                        ' Two pairs in a row that both begin with "DB40DD" give the marker
                        ' "00000_00000", which is reported below.
                        If strAll_4.IndexOf("DB40DD") = 0 Then
                            strUnicode = "00000"
                            strUCS = "U+00000 U+00000"
                            strVS = "00000_00000"
                        Else
                            ' For example, if strAll_4 is "D840DC00", SPair2Unicode gives "20000"
                            ' as the leading code, and the whole character spans four units.
                            strUnicode = SPair2Unicode(strAll_4)
                            strBaseCode = SPair2Unicode(strAll_2_Byte) '螃の場合 D85C
                            strUCS = "U+" & strUnicode & " U+" & strBaseCode
                            strVS = strUnicode & "_" & strBaseCode
                            intChar = 4
                        End If

                    Else '3文字目
                        ' The third unit back is a single unit, so its four-digit hex is the
                        ' leading code, and the character spans three units.
                        strUnicode = strTail_3
                        strBaseCode = SPair2Unicode(strAll_2_Byte) '螃の場合 D85C
                        strUCS = "U+" & strUnicode & " U+" & strBaseCode '"U+27776 U+242A9" 
                        strVS = strUnicode & "_" & strBaseCode
                        intChar = 3
                    End If
                Else '2文字目
                    strUnicode = SPair2Unicode(strAll_2_Byte)
                    strUCS = "U+" & strUnicode
                    strVS = strUnicode
                    intChar = 2
                End If
            ElseIf strStart_1 = "3099" Or strStart_1 = "309A" Then
                '2文字目
                wdSelect.Start = intStart - 2
                wdSelect.End = intEnd - 1
                Dim strStart_2 As String = wdSelect.Text
                Dim strTail_2 As String = Text2ByteCode(strStart_2, utf16)
                ' A lone surrogate before the trailing code means the leading code is a pair at
                ' the third and second units back.
                If strTail_2.IndexOf("FFFD") = 0 Then
                    wdSelect.Start = intStart - 3
                    wdSelect.End = intEnd - 1
                    Dim strAll_3 As String = wdSelect.Text
                    Dim strAll_3_Byte As String = Text2ByteCode(strAll_3, utf16)
                    strUnicode = SPair2Unicode(strAll_3_Byte)
                    strBaseCode = strStart_1
                    strUCS = "U+" & strUnicode & " U+" & strBaseCode
                    strVS = strUnicode & "_" & strBaseCode
                    intChar = 3
                Else
                    strUnicode = strTail_2
                    strBaseCode = strStart_1
                    strUCS = "U+" & strUnicode & " U+" & strBaseCode
                    strVS = strUnicode & "_" & strBaseCode
                    intChar = 2
                End If
            Else
                ' A plain single unit, for example "A" gives "0041" with intChar 1.
                strUnicode = strStart_1
                strUCS = "U+" & strUnicode
                strVS = strUnicode
                intChar = 1
            End If

            If strVS = "00000_00000" Then
                MessageBox.Show("IVSが重なっているため修正が必要です。", "Word文書の修正")
                blError = True
                TB_Unicode.Text = ""
                ' Leaves Word's cursor where it was.
                arrayStart(0) = intStart
                arrayEnd(0) = intStart
            Else
                '2023.12.12
                Dim strCharacter As String = UCSToString6(strVS)
                Dim mjNum As String = UnicodeToMJNumber(strVS)
                ' Sequences containing either of these codes are shown with "????????" instead of
                ' a looked-up number.
                If strVS.Contains("_3099") Or strVS.Contains("_309A") Then
                    mjNum = "????????"
                End If
                ' Fewer than five characters means a single four-digit code. For example, "000D"
                ' (13) is shown as a full-width space, and "0041" (65) becomes "A" followed by a
                ' half-width space.
                If strVS.Length < 5 Then
                    Dim ivs_Int As Integer = Convert.ToInt32(strVS, 16)
                    If (ivs_Int = 10) Or (ivs_Int = 13) Then
                        strCharacter = "　"     ' 全角スペース
                    ElseIf (ivs_Int > 31) And (ivs_Int < 128) Then
                        strCharacter &= " "     ' 半角スペース
                    End If
                End If

                TB_Unicode.Text = strVS
                TB_BaseCode.Text = strUnicode
                arrayCharacter(count) = strCharacter
                arrayUnicode(count) = strUCS
                arrayMJUnicode(count) = "U+" & strVS
                arrayMJNumber(count) = mjNum
                arrayStart(count) = intStart
                ' For example, a cursor at 120 after a four-unit character gives arrayEnd 116, so
                ' the selection 116 to 120 covers the whole sequence.
                arrayEnd(count) = intStart - intChar
                count += 1
                Dim N As Integer
                For N = 0 To count - 1
                    ListBox1.Items.Add((N + 1).ToString.PadRight(5) & arrayCharacter(N) & "　　" & arrayUnicode(N).PadRight(18) & arrayMJNumber(N).PadRight(10) & arrayStart(N).ToString + ":" + arrayEnd(N).ToString)
                Next
            End If
            ' Selecting from the first unit to the cursor lets LA_Click replace the whole
            ' character, including its trailing code.
            wdSelect.Start = arrayEnd(0)
            wdSelect.End = arrayStart(0)
            intCharacterStart = wdSelect.Start

            ' The "00000" prefix keeps the string at least eight characters long, so
            ' Substring(Length - 8) cannot throw; for example, "0041" becomes the nine-character
            ' string "000000041".
            Dim strTemp2 As String = "00000" & strVS
            ' "000D0007" arises when the one-unit window returns two characters; the message
            ' treats this as a table position.
            If strTemp2.Substring(strTemp2.Length - 8) = "000D0007" Then
                TB_Unicode.Text = "表(000D0007)"
                MessageBox.Show("表内の文字の直後にカーソルを置き" & vbCrLf & "[検索]ボタンをクリックします。", "表の文字", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            wdSelect = Nothing
        Catch ex As Exception
            '例外が発生した時の処理
            Panel1.Controls.Clear() '2024.12.19
            ' Any failure in the read clears the results and sets blError, so the search click
            ' draws no rows.
            TB_Unicode.Text = "文字ではありません。"
            MessageBox.Show("カーソルの前が文字(一文字)ではありません。" & vbCrLf & vbCrLf &
                            "カーソルの位置を換えるか、" & vbCrLf &
                            "そのまま、[検索]ボタンをクリックします。", "カーソル前の文字情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            blError = True
            TB_Unicode.Text = ""
        End Try
    End Sub
    ''' <summary>
    ''' Encodes the text with the given encoding and writes each byte as two uppercase hex digits.
    ''' With BigEndianUnicode the high byte comes first, so "A" gives "0041" and a surrogate pair
    ''' stays in unit order, for example "D840DC00". A failure returns "".
    ''' </summary>
    Private Function Text2ByteCode(strX As String, enc As Encoding) As String
        Try
            Dim strByte As String = ""
            Dim strTemp As String = ""
            Dim byteData As Byte() = enc.GetBytes(strX)

            Dim i As Integer
            For i = 0 To byteData.Length - 1
                ' Pads to two digits: byte 5 gives "0005", whose last two characters are "05".
                strTemp = "000" & Hex(byteData(i))
                strTemp = strTemp.Substring(strTemp.Length - 2, 2)
                strByte = strByte & strTemp
            Next
            Return strByte
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Takes the first eight hex digits as a high and a low surrogate and returns the code point as
    ''' unpadded uppercase hex. For example, "D840DC00" gives 65536 + 64 * 1024 + 0 = 131072, which
    ''' is "20000". Input shorter than eight digits throws, and "" is returned.
    ''' </summary>
    Private Function SPair2Unicode(strU As String) As String
        Try
            Dim str1 As String = strU.Substring(0, 4)
            Dim str2 As String = strU.Substring(4, 4)
            Dim UInt_1 As Integer = Convert.ToInt32(str1, 16)
            Dim UInt_2 As Integer = Convert.ToInt32(str2, 16)
            ' Subtracting 55296 (D800) and 56320 (DC00) removes the surrogate bases, and adding
            ' 65536 moves the 20-bit value above the first 16-bit range.
            Return Hex(65536 + (UInt_1 - 55296) * 1024 + (UInt_2 - 56320))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Splits an underscore-joined sequence of hex codes, turns each into little-endian UTF-16
    ''' bytes with UnicodeByteData, decodes them with Encoding.Unicode and concatenates the results.
    ''' For example, "4E00_3099" gives two characters. A failure returns "".
    ''' </summary>
    Private Function UCSToString6(teUCS As String) As String
        Try
            Dim enc As Encoding = Unicode '2020/12/18 変更(一度に六文字)
            Dim byteData As Byte()
            Dim strTemp As String = ""
            '文字を分割
            Dim CharUCS As String() = teUCS.Split("_"c)
            For i As Integer = 0 To CharUCS.Length - 1
                byteData = UnicodeByteData(CharUCS(i))
                strTemp &= enc.GetString(byteData)
            Next
            If teUCS = "" Then
                byteData = UnicodeByteData("3013") '＊その他の文字
                strTemp = enc.GetString(byteData)
            End If
            Return strTemp

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Turns a hex code into little-endian UTF-16 bytes. Four digits give two bytes with the low
    ''' byte first; five or six digits give a surrogate pair as four bytes. Other lengths return the
    ''' initial single zero byte, and unparsable text returns Nothing.
    ''' </summary>
    Private Function UnicodeByteData(strUnicode As String) As Byte()
        Try
            Dim ReturnByte(0) As Byte

            Dim intCharCode As Integer
            Dim intLength As Integer
            intCharCode = Convert.ToInt32(strUnicode, 16)
            intLength = strUnicode.Length
            Select Case intLength
                Case 4
                    Dim intHigh As Integer = Convert.ToInt32(strUnicode.Substring(0, 2), 16)
                    Dim intLow As Integer = Convert.ToInt32(strUnicode.Substring(2, 2), 16)
                    ' For example, "4E00" gives high 0x4E and low 0x00, so the bytes are {0x00,
                    ' 0x4E}.
                    ReturnByte = New Byte() {Convert.ToByte(intLow), Convert.ToByte(intHigh)}
                Case 5
                    Dim Code20bit As Integer = 65536
                    Dim Code1bit As Integer = 1024
                    ' For "20000": n1 = 64 and n2 = 0; the high unit is D840, so n21 = 216 and n22
                    ' = 64; the low unit is DC00, so n31 = 220 and n32 = 0. The bytes are {64,
                    ' 216, 0, 220}.
                    Dim n1 As Integer = Convert.ToInt32(Math.Floor((intCharCode - Code20bit) / Code1bit))
                    Dim n2 As Integer = (intCharCode - Code20bit) Mod Code1bit
                    Dim n21 As Integer = (n1 + 55296) \ 256
                    Dim n22 As Integer = (n1 + 55296) Mod 256
                    Dim n31 As Integer = (n2 + 56320) \ 256
                    Dim n32 As Integer = (n2 + 56320) Mod 256
                    ReturnByte = New Byte() {Convert.ToByte(n22), Convert.ToByte(n21), Convert.ToByte(n32), Convert.ToByte(n31)}
                ' Six digits use the same surrogate calculation as five.
                Case 6
                    Dim Code20bit As Integer = 65536
                    Dim Code1bit As Integer = 1024
                    Dim n1 As Integer = Convert.ToInt32(Math.Floor((intCharCode - Code20bit) / Code1bit))
                    Dim n2 As Integer = (intCharCode - Code20bit) Mod Code1bit
                    Dim n21 As Integer = (n1 + 55296) \ 256
                    Dim n22 As Integer = (n1 + 55296) Mod 256
                    Dim n31 As Integer = (n2 + 56320) \ 256
                    Dim n32 As Integer = (n2 + 56320) Mod 256
                    ReturnByte = New Byte() {Convert.ToByte(n22), Convert.ToByte(n21), Convert.ToByte(n32), Convert.ToByte(n31)}
            End Select
            Return ReturnByte
        Catch ex As Exception
            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' An underscore after the first character selects the sequence search. Otherwise the single
    ''' code is prefixed with "U+" and compared with dicUCS. A failure returns "------".
    ''' </summary>
    Private Function UnicodeToMJNumber(Unicode As String) As String

        Try
            Dim vsUnicode As String = Unicode
            Dim vsMJNum As String = ""
            If (vsUnicode.IndexOf("_") > 0) Then

                vsMJNum = IVSToMJGJNumberSearch(vsUnicode)

            Else

                vsMJNum = UCSToMJGJNumberSearch("U+" + vsUnicode)

            End If
            Return vsMJNum
        Catch ex As Exception
            Return "------"
        End Try
    End Function
    ''' <summary>
    ''' Compares the whole string with dicIVS. When several entries match, the last in array order
    ''' wins; with no match it returns "MJ999999", and a failure returns "".
    ''' </summary>
    Private Function IVSToMJGJNumberSearch(strIVS As String) As String
        Try
            Dim MJGJs = From i In arrayMJGJ Where i.dicIVS = strIVS
            Dim MJNum As String = ""
            For Each MjNum_1 In MJGJs
                MJNum = MjNum_1.dicMJ
            Next
            If MJNum = "" Then
                MJNum = "MJ999999"
            End If
            Return MJNum
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The caller must include the "U+" prefix, because dicUCS is compared as a whole string. Ties
    ''' and no-match behave as in IVSToMJGJNumberSearch.
    ''' </summary>
    Private Function UCSToMJGJNumberSearch(strUCS As String) As String
        Try
            Dim MJGJs = From i In arrayMJGJ Where i.dicUCS = strUCS
            Dim MJNum As String = ""
            For Each MjNum_1 In MJGJs
                MJNum = MjNum_1.dicMJ
            Next
            If MJNum = "" Then
                MJNum = "MJ999999"
            End If
            Return MJNum
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The parameterless overload also writes TB_MJNumber itself, so the box is set twice with the
    ''' same value.
    ''' </summary>
    Private Sub BT_UnicodeToMJNum_Click(sender As Object, e As EventArgs) Handles BT_UnicodeToMJNum.Click
        Try
            TB_MJNumber.Text = UnicodeToMJNumber()
        Catch ex As Exception
            '例外が発生した時の処理       
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads TB_Unicode. An underscore at any position, including the first, selects the sequence
    ''' search; this differs from the overload, which needs the underscore after position 0.
    ''' </summary>
    Private Function UnicodeToMJNumber() As String
        Try
            Dim vsUnicode As String = TB_Unicode.Text
            Dim vsMJNum As String = ""
            If (vsUnicode.IndexOf("_") < 0) Then

                vsMJNum = UCSToMJGJNumberSearch("U+" + vsUnicode)
            Else

                vsMJNum = IVSToMJGJNumberSearch(vsUnicode)

            End If
            TB_MJNumber.Text = vsMJNum
            Return vsMJNum
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Splits at the first underscore only. For example, "4E00_3099" gives "U+4E00 U+3099", and any
    ''' further underscores stay in the second part. The result is also written to TB_Unicode.
    ''' </summary>
    Private Function MJUnicodeToCharUnicode(strMJUnicode As String) As String
        Try
            Dim strIndex As String = "_"
            Dim strTemp As String = ""
            If strMJUnicode.Contains(strIndex) Then
                Dim intIndex As Integer = strMJUnicode.IndexOf("_")
                Dim str1 As String = strMJUnicode.Substring(0, intIndex)
                Dim str2 As String = strMJUnicode.Substring(intIndex + 1)
                strTemp = "U+" & str1 & " " & "U+" & str2
            Else
                strTemp = "U+" & strMJUnicode
            End If
            TB_Unicode.Text = strTemp
            Return strTemp
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Chooses the search by length. For example, "20000" (five characters) is treated as one code
    ''' and looked up as "U+20000", while "4E00_3099" (nine characters) is looked up as a sequence.
    ''' </summary>
    Private Function UnicodeToMJGJNumber(strUnicode As String) As String
        Try
            Dim Length As Integer = strUnicode.Length
            Dim strMJGJNum As String = ""
            If Length > 6 Then
                strMJGJNum = IVSToMJGJNumberSearch(strUnicode)
            Else
                strMJGJNum = UCSToMJGJNumberSearch("U+" + strUnicode)
            End If
            Return strMJGJNum
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Finds every catalogue entry whose dicUnicode contains the given code, copies the matches
    ''' into the parallel mj* arrays, builds each glyph, and lists the rows in ListBox2. The number
    ''' of rows is left in intSearchCount.
    ''' </summary>
    Private Sub UnicodeIVSSearch5(strUnicode As String)
        Try
            ListBox2.Items.Clear()
            intSearchCount = 0
            ' For example, "4E00" becomes "U+4E00_". The leading "U+" stops "U+14E00_" from
            ' matching, and the trailing underscore stops "U+4E001_" from matching.
            strUnicode = "U+" & strUnicode & "_"
            Dim MJGJs = From i In arrayMJGJ Where i.dicUnicode Like "*" + strUnicode + "*" Order By i.dicIVS
            ' Count runs the query, and the ReDims and the For Each run it again, so they see the
            ' same rows as long as arrayMJGJ does not change in between. Zero matches gives
            ' ReDim(-1), which makes empty arrays.
            ReDim mjID(MJGJs.Count - 1)
            ReDim mjUnicode(MJGJs.Count - 1)
            ReDim mjMJ(MJGJs.Count - 1)
            ReDim mjKoseki(MJGJs.Count - 1)
            ReDim mjJuuki(MJGJs.Count - 1)
            ReDim mjUCS(MJGJs.Count - 1)
            ReDim mjIVS(MJGJs.Count - 1)
            ReDim mjChar(MJGJs.Count - 1)

            Dim N As Integer = 0
            For Each MJGJ_1 In MJGJs
                mjID(N) = MJGJ_1.dicID
                mjUnicode(N) = MJGJ_1.dicUnicode
                mjMJ(N) = MJGJ_1.dicMJ
                mjKoseki(N) = MJGJ_1.dicKoseki
                mjJuuki(N) = MJGJ_1.dicJuuki
                mjUCS(N) = MJGJ_1.dicUCS
                mjIVS(N) = MJGJ_1.dicIVS
                Dim strChar As String = ""
                ' dicUCS is taken to start with a two-character prefix, which is dropped; without
                ' a UCS value, the glyph is built from the codes in dicIVS.
                If mjUCS(N) <> "" Then
                    strChar = UnicodeToChar(mjUCS(N).Substring(2))
                Else
                    If mjIVS(N) <> "" Then
                        Dim strTemp As String = ""
                        Dim byteData As Byte()
                        Dim enc As Encoding = Unicode '2020/12/18 変更(一度に六文字)
                        Dim CharUnicode As String() = mjIVS(N).Split("_"c)
                        For i As Integer = 0 To CharUnicode.Length - 1
                            byteData = UnicodeByteData(CharUnicode(i))
                            strTemp &= enc.GetString(byteData)
                        Next
                        strChar = strTemp
                    Else
                        strChar = ""
                    End If
                End If
                mjChar(N) = strChar

                ' Each ListBox2 row holds id, glyph, number, UCS and sequence, separated by tabs.
                ListBox2.Items.Add(mjID(N) & vbTab & mjChar(N) & vbTab & mjMJ(N) & vbTab & mjUCS(N) & vbTab & mjIVS(N))

                N = N + 1
            Next
            intSearchCount = N
        Catch ex As Exception
            '例外が発生した時の処理       
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Function UnicodeToChar(strUCS As String) As String
        Try
            Dim utf16 As Encoding = Unicode
            Dim strTemp As String()
            Dim byteData As Byte()
            Dim UCStoChar As String = ""
            strTemp = strUCS.Split(" "c)
            For i As Integer = 0 To strTemp.Length - 1
                byteData = UnicodeByteData(strTemp(i))
                UCStoChar &= utf16.GetString(byteData)
            Next
            Return UCStoChar
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the result table from the mj* arrays; rowCount must not exceed their length. Panel1
    ''' is emptied first, which also removes LB_Manual.
    ''' </summary>
    Private Sub AddRowsToTable_IVS(rowCount As Integer)
        Try
            Panel1.Controls.Clear()
            Panel1.Controls.Add(TableLayoutPanel1)
            '既存の行を削除(再スタート)
            TableLayoutPanel1.Controls.Clear()
            TableLayoutPanel1.SuspendLayout()
            ' LA and LB get one slot per row, indexes 0 to rowCount - 1.
            ReDim LA(rowCount - 1)
            ReDim LB(rowCount - 1)
            ' N counts from 1. Row N - 1 is the array index, the number in the label names and the
            ' table row.
            For N As Integer = 1 To rowCount
                'TableLayoutPanel1に行スタイルを追加
                TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Absolute, 112)) '行を追加
                Dim M As Integer
                For M = 1 To 2
                    If M = 1 Then
                        ' The row whose number equals MJGJNumber starts yellow and is stored in
                        ' LA_L, so the first click restores its colour.
                        If mjMJ(N - 1) = MJGJNumber Then
                            LA(N - 1) = New Label With {
                                            .Name = "Label" & (N - 1).ToString,
                                            .Text = mjChar(N - 1),
                                            .Font = New Font(strFontName, 48, FontStyle.Regular),
                                            .ForeColor = Color.Blue,
                                            .BackColor = Color.Yellow,
                                            .TextAlign = ContentAlignment.MiddleCenter,
                                            .BorderStyle = BorderStyle.FixedSingle,
                                            .Dock = DockStyle.Fill,
                                            .Margin = New Padding(0),
                                            .ContextMenuStrip = Me.ContextMenuStrip1
                                        }
                            TableLayoutPanel1.Controls.Add(LA(N - 1), M - 1, N - 1)
                            LA_L = LA(N - 1)
                        Else
                            LA(N - 1) = New Label With {
                                           .Name = "Label" & (N - 1).ToString,
                                           .Text = mjChar(N - 1),
                                           .Font = New Font(strFontName, 48, FontStyle.Regular),
                                           .ForeColor = Color.Blue,
                                           .TextAlign = ContentAlignment.MiddleCenter,
                                           .BorderStyle = BorderStyle.FixedSingle,
                                           .Dock = DockStyle.Fill,
                                           .Margin = New Padding(0),
                                           .ContextMenuStrip = Me.ContextMenuStrip1
                                       }
                            TableLayoutPanel1.Controls.Add(LA(N - 1), M - 1, N - 1)
                        End If
                        ' Selection is handled on MouseDown, which passes left-button presses on
                        ' to LA_Click.
                        AddHandler LA(N - 1).DoubleClick, AddressOf LA_DoubleClick
                        AddHandler LA(N - 1).MouseDown, AddressOf LA_MouseDown
                    Else
                        ' Shows three lines: number, UCS code and sequence. It has the same name
                        ' as its glyph label, so a right click on either column gives the same
                        ' row.
                        LB(N - 1) = New Label With {
                                           .Name = "Label" & (N - 1).ToString,
                                           .Text = " " & mjMJ(N - 1) & vbCrLf & " " & mjUCS(N - 1) & vbCrLf & " " & mjIVS(N - 1),
                                           .Font = New Font(strFontName, 13.2, FontStyle.Regular),
                                           .TextAlign = ContentAlignment.MiddleLeft,
                                           .BorderStyle = BorderStyle.FixedSingle,
                                           .Dock = DockStyle.Fill,
                                           .Margin = New Padding(0),
                                           .ContextMenuStrip = Me.ContextMenuStrip1
                                       }
                        TableLayoutPanel1.Controls.Add(LB(N - 1), M - 1, N - 1)
                    End If
                Next
            Next
            ' Layout was suspended while the rows were added, so the table is laid out once here.
            TableLayoutPanel1.ResumeLayout()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the yellow highlight to the clicked glyph label and writes its glyph into Word.
    ''' </summary>
    Private Sub LA_Click(sender As Object, e As EventArgs)
        Try
            If LA_L IsNot Nothing Then
                ' BackColor here is the form's own colour.
                LA_L.BackColor = BackColor
            End If
            LA_T = sender
            ' "Label" is five characters, so Substring(5) is the row index; for example, "Label12"
            ' gives 12.
            Dim selectedIndex As Integer = Convert.ToInt32(LA_T.Name.Substring(5))

            If LA_T IsNot Nothing Then
                LA_T.BackColor = Color.Yellow
                LA_L = LA_T
            End If
            wdApp.Activate()
            ' Setting Selection.Text replaces the span selected by Word_SelectionStart_Unicode
            ' with the chosen glyph.
            wdApp.Selection.Text = mjChar(selectedIndex)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Only the left button inserts; a right click is left to the context menu.
    ''' </summary>
    Private Sub LA_MouseDown(sender As Object, e As MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                LA_Click(sender, EventArgs.Empty)
            End If
        Catch ex As Exception

            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Collapses Word's selection to its start, records that offset in intCharStart and sets
    ''' blDoubleClick.
    ''' </summary>
    Private Sub LA_DoubleClick(sender As Object, e As System.EventArgs)
        Try
            '文字の最初の場所に移動

            Dim wdSelect As Word.Selection = wdApp.Selection
            Dim intStart As Integer = wdSelect.Start

            wdSelect.Start = intStart
            wdSelect.End = intStart '選択解除

            intCharStart = intStart
            blDoubleClick = True
            wdApp.Activate()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' SourceControl is the label that was right-clicked. Glyph and detail labels share the name
    ''' "LabelN", so either gives row N.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        Try
            Dim clickedLabel As Label = TryCast(ContextMenuStrip1.SourceControl, Label)
            If clickedLabel IsNot Nothing Then
                intTargetLabelIndex = Convert.ToInt32(clickedLabel.Name.Substring(5))

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub LLabel_Version_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLabel_Version.LinkClicked
        Try
            Form_Version.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Copies the glyph of the row recorded by ContextMenuStrip1_Opening. The True argument keeps
    ''' the data on the clipboard after the application exits.
    ''' </summary>
    Private Sub TSM_CharacterCopy_Click(sender As Object, e As EventArgs) Handles TSM_CharacterCopy.Click
        Try
            Clipboard.SetDataObject(mjChar(intTargetLabelIndex), True)
            MessageBox.Show("コピーしました。", "文字コピー")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Holds one catalogue record. dicID, dicMJ, dicUCS, dicIVS, dicKoseki and dicJuuki come from
    ''' fields 0, 1, 2, 3, 4 and 5, and dicUnicode is field 2 &amp; "_:U+" &amp; field 3.
    ''' </summary>
    Private Class MJGJ
        Public dicID As String
        Public dicMJ As String
        Public dicUnicode As String
        Public dicUCS As String
        Public dicIVS As String
        Public dicKoseki As String
        Public dicJuuki As String
        Public Sub New(id As String, mj As String, unicode As String, ucs As String, ivs As String, koseki As String, juuki As String)
            dicID = id
            dicMJ = mj
            dicUnicode = unicode
            dicUCS = ucs
            dicIVS = ivs
            dicKoseki = koseki
            dicJuuki = juuki
        End Sub
    End Class
    ''' <summary>
    ''' Holds one record's fields 0 to 3 with the underscore-wrapped bushu list, the stroke field as
    ''' "_n_", the joined readings and the stroke count as an Integer (0 when the field is empty).
    ''' </summary>
    Private Class BushuKakuYomi
        Public dicID As String
        Public dicMJ As String
        Public dicUCS As String
        Public dicIVS As String
        Public dicBushu As String
        Public dicSoukaku As String
        Public dicYomi As String
        Public dicIntSoukaku As Integer
        Public Sub New(id As String, mj As String, ucs As String, ivs As String, bushu As String, soukaku As String, yomi As String, intkaku As Integer)
            dicID = id
            dicMJ = mj
            dicUCS = ucs
            dicIVS = ivs
            dicBushu = bushu
            dicSoukaku = soukaku
            dicYomi = yomi
            dicIntSoukaku = intkaku
        End Sub
    End Class
End Class
