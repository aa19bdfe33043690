' Keeps a word list in words.xlsm beside the program: column A holds the words, one per row with
' no blanks, and column B holds a note for each word. Load opens the workbook through Excel
' interop and fills ComboBox1 from column A in row order, so list index i matches sheet row i + 1.
' Pressing Enter in TextBox1 loads three reference pages and decides whether the next submit adds
' the word or saves its note. The fields addwordb, addwordnew and indexNumber carry that decision
' between the key, selection, submit and delete handlers. Closing the form saves the workbook and
' quits Excel.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Office.Interop

Public Class Form1
    Dim Exapp As Microsoft.Office.Interop.Excel.Application
    Dim Wk1 As Microsoft.Office.Interop.Excel.Workbook
    Dim Ws1 As Microsoft.Office.Interop.Excel.Worksheet
    Dim path As String
    Dim rownumber As Integer
    Dim t As Integer
    ''' <summary>
    ''' Count of filled cells in column A; with no blank rows it is also the last word's row.
    ''' </summary>
    Dim countNumber As Integer
    ''' <summary>
    ''' Sheet row of the picked word, or 0 when no word is picked.
    ''' </summary>
    Dim indexNumber As Integer
    Dim addwordb As Boolean
    ''' <summary>
    ''' True while the selection made by addWord is handled, so that selection does not reload the
    ''' pages Enter already loaded.
    ''' </summary>
    Dim addwordnew As Boolean

    'find what you input 
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown

        If e.KeyCode = Keys.Enter Then
            
            WebBrowser1.Navigate("https://dictionary.cambridge.org/zht/詞典/英語-漢語-繁體/" & TextBox1.Text)
            WebBrowser3.Navigate("https://www.thesaurus.com/browse/" & TextBox1.Text & "?s=t")
            WebBrowser2.Navigate("http://www.freecollocation.com/search?word=" & TextBox1.Text)

            WebBrowser1.ScriptErrorsSuppressed = True
            WebBrowser2.ScriptErrorsSuppressed = True
            WebBrowser3.ScriptErrorsSuppressed = True

            ' Swap their locations so that the second web browser now shows. 
            Dim Location2 As Point = WebBrowser2.Location
            WebBrowser2.Location = WebBrowser1.Location
            WebBrowser1.Location = Location2

            'check combobox

            For i As Integer = 0 To ComboBox1.Items.Count - 1
                ' The loop stops at the first match by pushing i to its end. For example, with
                ' items "apple" and "cat" and input "cat", i = 0 clears both boxes, then i = 1
                ' sets the text and ends the loop; an absent word leaves both boxes blank.
                If TextBox1.Text = ComboBox1.Items(i) Then
                    ComboBox1.Text = TextBox1.Text
                    i = ComboBox1.Items.Count - 1
                Else
                    ComboBox1.Text = ""
                    TextBox2.Text = ""
                End If
            Next
            ' Enter marks the next submit as an add only for a word not in the list, which leaves no
            ' word picked; a listed word is picked, so submit then saves its note instead.
            addwordb = Not ComboBox1.Items.Contains(TextBox1.Text)
            ' Clearing the row keeps delete and note saving inactive until a listed word is
            ' picked.
            If addwordb = True Then indexNumber = 0

        End If
    End Sub
    Public Sub addWord()
        ' A blank word would break the no-blank-rows rule of column A, so it is not added.
        If addwordb = True AndAlso TextBox1.Text <> "" Then

            ' Because column A has no gaps, countNumber + 1 is the first empty row.
            Ws1.Cells(countNumber + 1, 1).value = TextBox1.Text
            Ws1.Cells(countNumber + 1, 2).value = TextBox2.Text
            countNumber = Exapp.WorksheetFunction.CountA(Ws1.Range("A:A"))
            ' Sorting columns A to C on column A keeps each note in the same row as its word.
            Ws1.Columns("A:C").sort(Key1:=Ws1.Range("a1"), Order1:=Excel.XlSortOrder.xlAscending)
            ComboBox1.Items.Clear()
            For i As Integer = 1 To countNumber
                ComboBox1.Items.Add(Ws1.Cells(i, 1).value)
            Next
            ' An exact Match returns the 1-based row of the new word. For example, adding "cat" to
            ' "apple" and "dog" writes it to row 3; after sorting it sits in row 2, so the
            ' selected index becomes 1.
            rownumber = Exapp.WorksheetFunction.Match(TextBox1.Text, Ws1.Columns("A:A"), 0)
            addwordnew = True
            ' Setting the index raises SelectedIndexChanged, which loads the note and clears
            ' addwordb.
            ComboBox1.SelectedIndex = rownumber - 1
        End If
    End Sub
    Private Sub TextBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles TextBox1.MouseUp
        Timer1.Stop()
        t = 0
    End Sub
    'drag textbox
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        t = t + 1
        ' The controls move only from the second tick on, so a short click in the box does not
        ' drag them.
        If t > 1 Then
            ' Locations are in the form's client coordinates, not the pointer's screen ones.
            Dim MousePosition As Point = PointToClient(Cursor.Position)
            TextBox1.Location = New Point(MousePosition.X, MousePosition.Y - 10)
            ' The offsets keep the other controls laid out below and beside TextBox1 as it moves.
            ComboBox1.Location = New Point(MousePosition.X, MousePosition.Y + 51 - 20)
            TextBox2.Location = New Point(MousePosition.X, MousePosition.Y + 96 - 21)
            submitbotton.Location = New Point(MousePosition.X + 125 - 50, MousePosition.Y + 96 - 21)
            deletebutton.Location = New Point(MousePosition.X + 173 - 50, MousePosition.Y + 96 - 21)
        End If
    End Sub

    Private Sub TextBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles TextBox1.MouseDown
        Timer1.Start()
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        path = My.Computer.FileSystem.CurrentDirectory & "\words.xlsm"
        IsFileOpen(New FileInfo(path))
        ' Refusing to close a workbook held elsewhere has closed the form.
        If IsDisposed Then Exit Sub

        Exapp = New Microsoft.Office.Interop.Excel.Application
        ' DisplayAlerts is turned off right after opening, so the later sort, save and close run
        ' without Excel prompts.
        Wk1 = Exapp.Workbooks.Open(path)
        Ws1 = Wk1.Worksheets(1)
        Exapp.Application.DisplayAlerts = False

        ' Column A is read from row 1 down in order, which ties each list index to its sheet row.
        countNumber = Exapp.WorksheetFunction.CountA(Ws1.Range("A:A"))
        For i As Integer = 1 To countNumber
            ComboBox1.Items.Add(Ws1.Cells(i, 1).value)
        Next
    End Sub

    Private Sub Form1_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Nothing is open when the form closes from Load.
        If Wk1 Is Nothing Then Exit Sub
        ' The workbook is saved, closed and released before Excel quits, so every change made
        ' during the session is written to the file.
        Wk1.Save()
        Wk1.Close()
        Wk1 = Nothing
        Exapp.Application.DisplayAlerts = True
        Exapp.Quit()
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
    End Sub


    Private Sub deletebutton_Click(sender As Object, e As EventArgs) Handles deletebutton.Click
        ' Row 0 means no word is picked.
        If indexNumber = 0 Then Exit Sub
        Dim result As MsgBoxResult = MsgBox("Delete " & ComboBox1.Text & "?", MsgBoxStyle.YesNo)
        If result = vbYes Then
            ' The whole row goes, taking the word's note with it, and the rows below move up; the
            ' list is then rebuilt so indexes match rows again.
            Ws1.Rows(indexNumber).delete
            countNumber = Exapp.WorksheetFunction.CountA(Ws1.Range("A:A"))
            ComboBox1.Items.Clear()
            For i As Integer = 1 To countNumber
                ComboBox1.Items.Add(Ws1.Cells(i, 1).value)
            Next
            ComboBox1.Text = ""
            TextBox2.Text = ""
            indexNumber = 0
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged


        ' List index 4, for example, maps to sheet row 5.
        indexNumber = ComboBox1.SelectedIndex + 1
        TextBox2.Text = Ws1.Cells(indexNumber, 2).value


        If addwordnew = False Then

            WebBrowser1.Navigate("https://dictionary.cambridge.org/zht/詞典/英語-漢語-繁體/" & ComboBox1.Text)
            WebBrowser3.Navigate("https://www.thesaurus.com/browse/" & ComboBox1.Text & "?s=t")
            WebBrowser2.Navigate("http://www.freecollocation.com/search?word=" & ComboBox1.Text)


            WebBrowser1.ScriptErrorsSuppressed = True
            WebBrowser2.ScriptErrorsSuppressed = True
            WebBrowser3.ScriptErrorsSuppressed = True

            ' Swap their locations so that the second web browser now shows. 
            Dim Location2 As Point = WebBrowser2.Location
            WebBrowser2.Location = WebBrowser1.Location
            WebBrowser1.Location = Location2
        End If
        
        ' After any selection, the next submit saves the note instead of adding a word.
        addwordb = False
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub WebBrowser2_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted

    End Sub

    Private Sub WebBrowser3_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser3.DocumentCompleted

    End Sub

    Private Sub submitbotton_Click(sender As Object, e As EventArgs) Handles submitbotton.Click
        addWord()
        ' Only when no word was added and a word is picked is the note written to its row.
        If addwordb = False AndAlso indexNumber > 0 Then
            Try
                ' If writing the note fails, a "-" is written to the cell instead.
                Ws1.Cells(indexNumber, 2).value = TextBox2.Text
            Catch ex As Exception
                Ws1.Cells(indexNumber, 2).value = "-"
            End Try
        End If
        
        addwordb = False
        addwordnew = False

    End Sub

    Private Sub IsFileOpen(ByVal file As FileInfo)

        Dim stream As FileStream = Nothing

        Try
            ' An open that asks for exclusive read-write access fails when another process holds
            ' the file, and that failure is what triggers the prompts.
            stream = file.Open(FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            stream.Close()
        Catch ex As Exception

            If TypeOf ex Is IOException AndAlso IsFileLocked(ex) Then

                Dim result2 As MsgBoxResult = MsgBox("File is running, Would you close all the file without saving?,", MsgBoxStyle.YesNo)

                If result2 = MsgBoxResult.Yes Then
                    Dim result3 As DialogResult = MessageBox.Show("The Tender Excel file will be close without saving, Still Process?", "Critical Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign, True)
                    If result3 = DialogResult.OK Then

                        Dim wb(1)

                        Exapp = New Microsoft.Office.Interop.Excel.Application

                        ' GetObject with the file's path binds to the workbook already open at
                        ' that path, so it can be closed without saving.
                        wb(1) = GetObject(path)

                        Exapp.Application.DisplayAlerts = False

                        wb(1).Close(SaveChanges:=False)

                        Exapp.Application.DisplayAlerts = True
                    Else
                        Me.Close()
                    End If
                Else
                    Me.Close()
                End If
            End If

        End Try

    End Sub

    Private Shared Function IsFileLocked(ByVal exception As Exception) As Boolean

        ' The low 16 bits of the HRESULT carry the Win32 error code. For example, 0x80070020
        ' masked with &HFFFF gives 32, which returns True.
        Dim errorCode As Integer = Marshal.GetHRForException(exception) And &HFFFF

        Return errorCode = 32 OrElse errorCode = 33

    End Function
End Class
