Imports System.IO
Imports System.Reflection
Imports multibrowsers

' Form1 as a user meets it: started in a new folder that holds a copy of words.xlsm, its controls
' found by name, its events raised through the controls.
Public Class Session
    Public Form As Form1
    Public Word, Note As TextBox
    Public List As ComboBox

    ' Makes a new current folder whose words.xlsm holds these rows: word, note.
    Public Shared Sub Folder(ParamArray rows As String()())
        Dim dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Using book As New XLWorkbook(Path.Combine(Path.GetDirectoryName(GetType(Session).Assembly.Location), "words.xlsm"))
            For i = 0 To rows.Length - 1
                book.Worksheet(1).Cell(i + 1, 1).Value = rows(i)(0)
                book.Worksheet(1).Cell(i + 1, 2).Value = rows(i)(1)
            Next
            book.SaveAs(Path.Combine(dir, "words.xlsm"))
        End Using
        Directory.SetCurrentDirectory(dir)
    End Sub

    ' The rows of words.xlsm, "word=note", once the form is closed.
    Public Shared Function Saved() As String()
        Using book As New XLWorkbook("words.xlsm")
            Return book.Worksheet(1).RowsUsed().Select(Function(row) row.Cell(1).GetString() & "=" & row.Cell(2).GetString()).ToArray()
        End Using
    End Function

    Public Sub New()
        Form = New Form1
        Form.Show()
        Word = Form.Controls("TextBox1")
        Note = Form.Controls("TextBox2")
        List = Form.Controls("ComboBox1")
    End Sub

    Public ReadOnly Property Items As String()
        Get
            Return List.Items.Cast(Of Object).Select(Function(item) CStr(item)).ToArray()
        End Get
    End Property

    Public Sub Enter(text As String)
        Word.Text = text
        Raise(Word, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    Public Sub Click(button As String)
        CType(Form.Controls(button), Button).PerformClick()
    End Sub

    Public Shared Sub Raise(control As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    ' Clicks these buttons, in turn, in the message boxes that the program shows, until the
    ' returned timer is stopped.
    Public Shared Function Answer(ParamArray buttons As String()) As Timer
        Dim pending As New Queue(Of String)(buttons)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box In Application.OpenForms.Cast(Of Form).ToArray()
                    For Each button In box.Controls.OfType(Of Button)()
                        If pending.Count > 0 AndAlso button.Text.Replace("&", "") = pending.Peek() Then
                            pending.Dequeue()
                            button.PerformClick()
                            If pending.Count = 0 Then timer.Stop()
                            Return
                        End If
                    Next
                Next
            End Sub
        timer.Start()
        Return timer
    End Function

    ' Lets the form handle its messages until the condition holds, for at most five seconds.
    Public Shared Function Until(condition As Func(Of Boolean)) As Boolean
        Dim watch = Stopwatch.StartNew()
        Do Until condition() OrElse watch.ElapsedMilliseconds > 5000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return condition()
    End Function
End Class
