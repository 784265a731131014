' Stand-in for Microsoft Word and its interop assembly (Microsoft.Office.Interop.Word), with only
' the members that Form1 calls. Word is a plain window holding the active document's text in one
' multiline TextBox; the TextBox's own selection is Word's Selection, counted in UTF-16 units.
Namespace Microsoft.Office.Interop.Word

    Public Class Application
        Friend ReadOnly Box As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical, .HideSelection = False, .Font = New Font(FontFamily.GenericSerif, 24)}
        Private ReadOnly Window As New Form With {.Text = "Word", .Size = New Size(480, 640), .StartPosition = FormStartPosition.Manual}
        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property Selection As Selection

        Public Sub New()
            Window.Controls.Add(Box)
            Documents = New Documents(Me)
            Selection = New Selection(Box)
        End Sub

        ''' <summary>True shows the window to the right of the program's first form.</summary>
        Public WriteOnly Property Visible As Boolean
            Set(value As Boolean)
                If value AndAlso System.Windows.Forms.Application.OpenForms.Count > 0 Then
                    Dim owner As Form = System.Windows.Forms.Application.OpenForms(0)
                    Window.Location = New Point(owner.Right, owner.Top)
                End If
                Window.Visible = value
            End Set
        End Property

        Public Sub Activate()
            Window.Activate()
        End Sub

        Public Sub Quit()
            Window.Close()
        End Sub
    End Class

    Public Class Documents
        Implements IEnumerable
        Private ReadOnly App As Application
        Friend ReadOnly Open_Docs As New List(Of Document)

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        ''' <summary>Reads the file as UTF-8 text into the window.</summary>
        Public Function Open(FileName As String) As Document
            Dim doc As New Document(App, FileName)
            App.Box.Text = File.ReadAllText(FileName)
            App.Box.Select(0, 0)
            Open_Docs.Add(doc)
            Return doc
        End Function

        ''' <summary>Walks a copy, so a document may be closed inside the loop.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Open_Docs.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Document
        Private ReadOnly App As Application
        Private ReadOnly FileName As String
        Public Property Saved As Boolean

        Friend Sub New(app As Application, fileName As String)
            Me.App = app
            Me.FileName = fileName
        End Sub

        ''' <summary>Writes the window's current text back to the file as UTF-8.</summary>
        Public Sub Save()
            File.WriteAllText(FileName, App.Box.Text)
        End Sub

        Public Sub Close(Optional SaveChanges As Boolean = False)
            App.Documents.Open_Docs.Remove(Me)
        End Sub
    End Class

    Public Class Selection
        Private ReadOnly Box As TextBox

        Friend Sub New(box As TextBox)
            Me.Box = box
        End Sub

        ''' <summary>As in Word, a Start past End moves End with it.</summary>
        Public Property Start As Integer
            Get
                Return Box.SelectionStart
            End Get
            Set(value As Integer)
                Box.Select(value, Math.Max([End] - value, 0))
            End Set
        End Property

        ''' <summary>As in Word, an End before Start moves Start with it.</summary>
        Public Property [End] As Integer
            Get
                Return Box.SelectionStart + Box.SelectionLength
            End Get
            Set(value As Integer)
                Dim newStart As Integer = Math.Min(Start, value)
                Box.Select(newStart, value - newStart)
            End Set
        End Property

        ''' <summary>Setting replaces the selection and leaves the new text selected.</summary>
        Public Property Text As String
            Get
                Return Box.SelectedText
            End Get
            Set(value As String)
                Dim oldStart As Integer = Box.SelectionStart
                Box.SelectedText = value
                Box.Select(oldStart, value.Length)
            End Set
        End Property
    End Class
End Namespace
