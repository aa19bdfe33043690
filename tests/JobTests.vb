''' <summary>
''' Tests Form1 through Session, one fresh folder per test: Session.Folder writes the rows of
''' words.xlsm and makes that folder current, a new Session shows the form, and the test acts
''' through Enter, Click, SelectedIndex and the note box. Checks read the combo box items, or the
''' workbook rows through Session.Saved, which each test calls only after Form.Close.
''' </summary>
Public Class JobTests
    <Fact>
    Public Sub StartListsColumnAInSheetOrder()
        ' Zebra stays last, so the list keeps sheet order at start, and a row with no note still
        ' lists its word.
        Session.Folder({"pear", "fruit"}, {"apple", Nothing}, {"Zebra", "animal"})
        Dim s As New Session
        Assert.Equal({"pear", "apple", "Zebra"}, s.Items)
        s.Form.Close()
    End Sub

    <Fact>
    Public Sub EnterShowsAListedWordWithItsNoteAndClearsForANewOne()
        Session.Folder({"apple", "red"}, {"pear", "green"})
        Dim s As New Session
        s.Enter("pear")
        Assert.Equal("pear", s.List.Text)
        Assert.Equal("green", s.Note.Text)
        s.Enter("kiwi")
        Assert.Equal("", s.List.Text)
        Assert.Equal("", s.Note.Text)
        s.Form.Close()
    End Sub

    <Fact>
    Public Sub PickingAWordShowsItsNote()
        Session.Folder({"apple", "red"}, {"pear", "green"})
        Dim s As New Session
        s.List.SelectedIndex = 1
        Assert.Equal("green", s.Note.Text)
        s.Form.Close()
    End Sub

    <Fact>
    Public Sub SubmitAddsANewWordSortedAndSelectsIt()
        Session.Folder({"banana", "yellow"}, {"Cherry", "red"}, {"apple", "green"})
        Dim s As New Session
        ' An empty word adds nothing on submit, and the list is still in sheet order.
        s.Enter("")
        s.Click("submitbotton")
        Assert.Equal({"banana", "Cherry", "apple"}, s.Items)
        s.Enter("Blueberry")
        s.Note.Text = "blue"
        s.Click("submitbotton")
        ' Adding a word re-sorts the whole list ignoring case, so Blueberry falls between banana
        ' and Cherry.
        Assert.Equal({"apple", "banana", "Blueberry", "Cherry"}, s.Items)
        Assert.Equal("Blueberry", s.List.SelectedItem)
        s.Form.Close()
        Assert.Equal({"apple=green", "banana=yellow", "Blueberry=blue", "Cherry=red"}, Session.Saved())
    End Sub

    <Fact>
    Public Sub SubmitSavesTheNoteOfThePickedWord()
        Session.Folder({"apple", "red"}, {"pear", "green"})
        Dim s As New Session
        ' With nothing picked, this first submit changes no row; its note is lost.
        s.Note.Text = "none picked"
        s.Click("submitbotton")
        s.List.SelectedIndex = 1
        s.Note.Text = "ripe"
        s.Click("submitbotton")
        ' Entering a listed word picks it, so this submit replaces apple's note rather than adding
        ' a second apple.
        s.Enter("apple")
        s.Note.Text = "sweet"
        s.Click("submitbotton")
        Assert.Equal({"apple", "pear"}, s.Items)
        s.Form.Close()
        Assert.Equal({"apple=sweet", "pear=ripe"}, Session.Saved())
    End Sub

    <Fact>
    Public Sub DeleteRemovesThePickedWordOnlyAfterYes()
        Session.Folder({"apple", "red"}, {"pear", "green"}, {"plum", "purple"})
        Dim s As New Session
        s.List.SelectedIndex = 1
        ' The answer is queued before the click, because the question box holds the click until a
        ' button is pressed.
        Session.Answer("No")
        s.Click("deletebutton")
        Assert.Equal({"apple", "pear", "plum"}, s.Items)
        Session.Answer("Yes")
        s.Click("deletebutton")
        Assert.Equal({"apple", "plum"}, s.Items)
        Assert.Equal("", s.Note.Text)
        ' A Yes stands ready, but with no word picked, after a delete or a new word, nothing is asked.
        Dim unanswered = Session.Answer("Yes")
        ' Clicked just after the delete, with nothing picked.
        s.Click("deletebutton")
        s.List.SelectedIndex = 1
        ' An unlisted word clears the pick made on the line above, so this delete asks nothing
        ' either.
        s.Enter("kiwi")
        s.Click("deletebutton")
        ' Stopping the unused Yes keeps it from pressing a button in a later question box.
        unanswered.Stop()
        Assert.Equal({"apple", "plum"}, s.Items)
        s.Form.Close()
        Assert.Equal({"apple=red", "plum=purple"}, Session.Saved())
    End Sub

    <Fact>
    Public Sub HoldingTheMouseOnTheTopBoxDragsTheInputs()
        Session.Folder({"apple", "red"})
        Dim s As New Session
        s.Form.Location = New Point(100, 50)
        Cursor.Position = New Point(400, 300)
        Session.Raise(s.Word, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        ' Pressed at cursor (400,300), the top box lands at (400,290), ten above the cursor; the
        ' checks below put the list 41 below it, the note 85 below, submit 75 right and delete 123
        ' right.
        Assert.True(Session.Until(Function() s.Form.PointToScreen(s.Word.Location) = New Point(400, 290)))
        Assert.Equal(New Point(400, 331), s.Form.PointToScreen(s.List.Location))
        Assert.Equal(New Point(400, 375), s.Form.PointToScreen(s.Note.Location))
        Assert.Equal(New Point(475, 375), s.Form.PointToScreen(s.Form.Controls("submitbotton").Location))
        Assert.Equal(New Point(523, 375), s.Form.PointToScreen(s.Form.Controls("deletebutton").Location))
        Session.Raise(s.Word, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Cursor.Position = New Point(200, 200)
        ' An always-false condition pumps messages for the full five seconds, so any drag still
        ' running would have moved the top box toward (200,200).
        Session.Until(Function() False)
        Assert.Equal(New Point(400, 290), s.Form.PointToScreen(s.Word.Location))
        s.Form.Close()
    End Sub

    <Fact>
    Public Sub ClosingSavesTheWorkbookForTheNextStart()
        Session.Folder({"pear", "green"})
        Dim s As New Session
        s.Enter("apple")
        s.Note.Text = "red"
        s.Click("submitbotton")
        s.Form.Close()
        Dim again As New Session
        ' The second start reads the saved file, with apple now sorted ahead of pear.
        Assert.Equal({"apple", "pear"}, again.Items)
        again.Form.Close()
    End Sub

    <Fact>
    Public Sub AWorkbookHeldOpenAtStartIsClosedAfterYesAndOk()
        Session.Folder({"apple", "red"}, {"pear", "green"})
        ' Opening the workbook before the form starts leaves the file already held when the form
        ' begins.
        Dim held = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(IO.Path.GetFullPath("words.xlsm"))
        ' No leaves it held and closes the form.
        Session.Answer("No")
        Dim refused As New Session
        Assert.True(refused.Form.IsDisposed)
        Session.Answer("Yes", "OK")
        Dim s As New Session
        Assert.Equal({"apple", "pear"}, s.Items)
        s.Form.Close()
    End Sub
End Class
