''' <summary>
''' Runs Form1 as the program does and plays its user: answers the modal dialogs it opens (a file
''' path for 開く, a button's text for a message box) and records each message box's text.
''' </summary>
Friend NotInheritable Class Ui
    Implements IDisposable

    Public ReadOnly Form As New Form1()
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    Private ReadOnly Watcher As New Timer With {.Interval = 50}
    Private DocPath As String

    Public Sub New()
        AddHandler Watcher.Tick, AddressOf AnswerDialog
        Watcher.Start()
        Form.Show()
        Application.DoEvents()
    End Sub

    Private Sub AnswerDialog(sender As Object, e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
            Dim reply As String = If(Answers.Count > 0, Answers.Dequeue(), "OK")
            Dim fileName = dialog.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            If fileName IsNot Nothing Then
                fileName.Text = reply
                reply = "Open"
            Else
                Messages.Add(CStr(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)))
            End If
            Dim button = dialog.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = reply)
            If button IsNot Nothing Then button.PerformClick() Else dialog.Close()
        Next
    End Sub

    ''' <summary>Saves the text as a .docx file and opens it with 開く.</summary>
    Public Function Open(text As String) As String
        DocPath = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".docx")
        File.WriteAllText(DocPath, text)
        Answers.Enqueue(DocPath)
        Form.BT_WordOpen.PerformClick()
        Return DocPath
    End Function

    ''' <summary>Places Word's cursor and presses 検索.</summary>
    Public Sub Search(cursor As Integer)
        Word.Selection.Start = cursor
        Word.Selection.End = cursor
        Form.BT_WordIVSSearch.PerformClick()
    End Sub

    Public ReadOnly Property Word As Microsoft.Office.Interop.Word.Application
        Get
            Return GetType(Form1).GetField("wdApp", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)
        End Get
    End Property

    ''' <summary>The text in Word's window, or Nothing when no Word window is open.</summary>
    Public ReadOnly Property WordText As String
        Get
            Dim window = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Word")
            Return window?.Controls(0).Text
        End Get
    End Property

    ''' <summary>The glyph of each listed row, in row order.</summary>
    Public ReadOnly Property Glyphs As Label()
        Get
            Return Form.TableLayoutPanel1.Controls.OfType(Of Label).Where(Function(l) Form.TableLayoutPanel1.GetColumn(l) = 0).ToArray()
        End Get
    End Property

    ''' <summary>Raises one of a control's events through its protected On... method.</summary>
    Public Shared Sub Raise(control As Control, method As String, e As EventArgs)
        control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Public Shared Sub Press(glyph As Control, button As MouseButtons)
        Raise(glyph, "OnMouseDown", New MouseEventArgs(button, 1, 5, 5, 0))
    End Sub

    ''' <summary>Right-clicks the label as a user does (the press, then the context-menu message that
    ''' a right click gives, so the menu opens on the label) and chooses コピー (文字).</summary>
    Public Sub Copy(label As Control)
        Press(label, MouseButtons.Right)
        Dim contextMenu = Message.Create(label.Handle, &H7B, label.Handle, New IntPtr(-1))
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(label, {contextMenu})
        Form.TSM_CharacterCopy.PerformClick()
        Form.ContextMenuStrip1.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then Form.Close()
        For Each other As Form In Application.OpenForms.Cast(Of Form).ToArray()
            other.Close()
        Next
        Watcher.Dispose()
        Form.Dispose()
        If DocPath IsNot Nothing Then File.Delete(DocPath)
    End Sub
End Class
