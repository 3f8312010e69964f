Imports System.Text

''' <summary>Jobs 11 to 18 and 21: the bars, the dialogs and the editing commands.</summary>
Public Class EditorTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Quit()
    End Sub

    <Fact>
    Public Sub TheEncodingBarRereadsTheText()
        Dim sPath As String = Path.Combine(Harness.TempDir(), "latin.txt")
        File.WriteAllBytes(sPath, Encoding.UTF8.GetBytes("안녕"))
        Dim frm As frmMain = Harness.Start()
        ' Latin-1 (28591) is set straight on the settings before the file opens; the UTF-8 bytes
        ' of 안녕 (three bytes each) read as six Latin-1 characters, so the text differs.
        frm.clsPref.EncodingValue = Encoding.GetEncoding(28591)
        UI(Sub() frm.RespondToMessage(sPath))
        Assert.NotEqual("안녕", UI(Function() frm.tbSrc.Text))
        UI(Sub() frm.mnuToolEncoding.PerformClick())
        Assert.True(UI(Function() frm.pnlEncoding.Visible))
        ' Apply rereads the file with the bar's index 3, the same index that saved named.txt as
        ' text File.ReadAllText reads back, which brings 안녕 back.
        UI(Sub() frm.cmbEncoding.SelectedIndex = 3)
        UI(Sub() frm.btnEncApply.PerformClick())
        Assert.Equal("안녕", UI(Function() frm.tbSrc.Text))
        UI(Sub() frm.btnEncClose.PerformClick())
        ' Close both hides the bar and unchecks its menu item.
        Assert.False(UI(Function() frm.pnlEncoding.Visible Or frm.mnuToolEncoding.Checked))
    End Sub

    <Fact>
    Public Sub TheFontBarSetsBothBoxesAndIsKept()
        Dim frm As frmMain = Harness.Start()
        UI(Sub() frm.mnuToolFont.PerformClick())
        ' The first listed font is used, so the test works whatever fonts the machine has.
        Dim sFont As String = UI(Function() CStr(frm.cmbFont.Items(0)))
        UI(Sub() frm.cmbFont.SelectedItem = sFont)
        UI(Sub() frm.cmbFontSize.Text = "18")
        ' Enter in the size box applies the size and the bold picture toggles bold; the check
        ' mixes tbDest's name and size with tbSrc's bold, so both boxes must carry the same font.
        Raise(frm.cmbFontSize, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Raise(frm.picBold, "OnClick", EventArgs.Empty)
        Assert.Equal(sFont & " 18 True", UI(Function() frm.tbDest.Font.Name & " " & frm.tbDest.Font.Size & " " & frm.tbSrc.Font.Bold))

        ' Restart keeps the registry, so the font comes back from the saved settings.
        frm = Harness.Restart()
        Assert.Equal(sFont & " 18 True", UI(Function() frm.tbSrc.Font.Name & " " & frm.tbSrc.Font.Size & " " & frm.tbDest.Font.Bold))
        Assert.Equal("18", UI(Function() frm.cmbFontSize.Text))
    End Sub

    ''' <summary>
    ''' Returns the selection start after the click, or -1 when the search left nothing selected.
    ''' </summary>
    Private Function Find(ByVal frm As frmMain, ByVal pic As PictureBox) As Integer
        Raise(pic, "OnClick", EventArgs.Empty)
        Return UI(Function() If(frm.tbSrc.SelectionLength = 0, -1, frm.tbSrc.SelectionStart))
    End Function

    <Fact>
    Public Sub FindMovesToTheNextAndPreviousMatch()
        Dim frm As frmMain = Harness.Start()
        UI(Sub() frm.mnuToolSearch.PerformClick())
        UI(Sub() frm.tbSrc.Text = "Cat cat scat, cat.")
        UI(Sub() frm.tbSearch.Text = "cat")
        UI(Sub() frm.tbSrc.Select(0, 0))
        ' In "Cat cat scat, cat." the default case-insensitive search finds Cat at 0, cat at 4,
        ' the cat inside scat at 9 and cat at 14, in that order.
        Assert.Equal({0, 4, 9, 14}, {Find(frm, frm.picNext), Find(frm, frm.picNext), Find(frm, frm.picNext), Find(frm, frm.picNext)})
        ' Going back reaches a match that ends less than a term's length before the selected one,
        ' and stays on the first.
        Assert.Equal({9, 4, 0, 0}, {Find(frm, frm.picPrev), Find(frm, frm.picPrev), Find(frm, frm.picPrev), Find(frm, frm.picPrev)})

        ' Whole words skip "scat", case-sensitive skips "Cat". Both are kept.
        Raise(frm.picWord, "OnClick", EventArgs.Empty)
        ' From the selected Cat at 0, whole-word Next finds 4, and Previous goes back to 0.
        Assert.Equal({4, 0}, {Find(frm, frm.picNext), Find(frm, frm.picPrev)})
        Raise(frm.picCase, "OnClick", EventArgs.Empty)
        ' With both options on, 9 (inside scat) and 0 (Cat) are skipped, so Next goes 4 then 14,
        ' and Previous goes back to 4 and stays there.
        Assert.Equal({4, 14, 4, 4}, {Find(frm, frm.picNext), Find(frm, frm.picNext), Find(frm, frm.picPrev), Find(frm, frm.picPrev)})
        ' Read off the UI thread: both button states were stored in the settings.
        Assert.True(frm.clsPref.CaseSensetive And frm.clsPref.MatchWord)
    End Sub

    <Theory>
    <InlineData("cat dog", True, 0, 0)>
    <InlineData("dog cat", False, 7, 4)>
    <InlineData("dog,cat;dog", False, 11, 4)>
    <InlineData("dog cats", True, 0, -1)>
    <InlineData("cats", False, 4, -1)>
    <InlineData("cat", True, 0, 0)>
    Public Sub WholeWordSearchAtTheStartMiddleAndEnd(ByVal sText As String, ByVal bForward As Boolean, ByVal nCaret As Integer, ByVal nFound As Integer)
        ' The rows cover a match at the start, at the end going back from the caret, between
        ' punctuation, and "cats" as a non-match giving -1; the term "CAT" matching lowercase
        ' shows whole-word search ignores case by default.
        Dim frm As frmMain = Harness.Start()
        ' Set directly on the settings rather than by the picWord button.
        frm.clsPref.MatchWord = True
        UI(Sub() frm.tbSrc.Text = sText)
        UI(Sub() frm.tbSearch.Text = "CAT")
        UI(Sub() frm.tbSrc.Select(nCaret, 0))
        Assert.Equal(nFound, Find(frm, If(bForward, frm.picNext, frm.picPrev)))
    End Sub

    <Fact>
    Public Sub AnEmptySearchTermFindsNothing()
        Dim frm As frmMain = Harness.Start()
        UI(Sub() frm.tbSrc.Text = "cat")
        UI(Sub() frm.tbSrc.Select(1, 1))
        ' With no search term, Next and Replace All both leave the text and the selection (1, 1)
        ' alone; Raise waits for the handler, so a message box here would block the test.
        Raise(frm.picNext, "OnClick", EventArgs.Empty)
        Raise(frm.picReplaceAll, "OnClick", EventArgs.Empty)
        Assert.Equal("cat 1 1", UI(Function() frm.tbSrc.Text & " " & frm.tbSrc.SelectionStart & " " & frm.tbSrc.SelectionLength))
    End Sub

    <Fact>
    Public Sub ReplaceChangesTheNextMatchAndReplaceAllCountsThem()
        Dim frm As frmMain = Harness.Start()
        UI(Sub() frm.mnuToolReplace.PerformClick())
        Assert.True(UI(Function() frm.pnlSearch.Visible And frm.pnlReplace.Visible))
        UI(Sub() frm.tbSrc.Text = "cat dog cat, Cat")
        UI(Sub() frm.tbSearch.Text = "cat")
        UI(Sub() frm.tbReplace.Text = "bird")
        UI(Sub() frm.tbSrc.Select(0, 0))
        ' Replace changes only the first match after the caret at 0.
        Raise(frm.picReplace, "OnClick", EventArgs.Empty)
        Assert.Equal("bird dog cat, Cat", UI(Function() frm.tbSrc.Text))
        ' Posted because Replace All reports its count in a message box; the count is 2, since the
        ' case-insensitive search also takes "Cat".
        Post(Sub() Raise(frm.picReplaceAll, "OnClick", EventArgs.Empty))
        Assert.StartsWith("2 ", Harness.Answer(DialogResult.OK))
        Assert.Equal("bird dog bird, bird", UI(Function() frm.tbSrc.Text))
        ' With no match left, 바꾸기 leaves the text as it is.
        Raise(frm.picReplace, "OnClick", EventArgs.Empty)
        Assert.Equal("bird dog bird, bird", UI(Function() frm.tbSrc.Text))
    End Sub

    <Fact>
    Public Sub WordWrapSetsBothBoxesAndIsKept()
        Dim frm As frmMain = Harness.Start()
        ' Word wrap is on with fresh settings, so one click turns it off in both boxes and
        ' unchecks the menu item.
        UI(Sub() frm.mnuWordwarp.PerformClick())
        Assert.False(UI(Function() frm.tbSrc.WordWrap Or frm.tbDest.WordWrap Or frm.mnuWordwarp.Checked))
        frm = Harness.Restart()
        Assert.False(UI(Function() frm.tbSrc.WordWrap Or frm.tbDest.WordWrap))
    End Sub

    <Fact>
    Public Sub ClipboardCommandsActOnTheLastFocusedBox()
        Dim frm As frmMain = Harness.Start()
        ' With nothing copied, paste does nothing.
        UI(Sub() Clipboard.Clear())
        Raise(frm.toolMain, "OnButtonClick", New ToolBarButtonClickEventArgs(frm.toolPaste))
        UI(Sub() frm.tbDest.Text = "result")
        UI(Sub() frm.tbDest.Select(0, 3))
        ' OnGotFocus is raised to mark tbDest as the last focused box without moving real focus;
        ' Cut then takes "res" from "result" and leaves "ult".
        Raise(frm.tbDest, "OnGotFocus", EventArgs.Empty)
        Raise(frm.toolMain, "OnButtonClick", New ToolBarButtonClickEventArgs(frm.toolCut))
        Raise(frm.tbSrc, "OnGotFocus", EventArgs.Empty)
        Raise(frm.toolMain, "OnButtonClick", New ToolBarButtonClickEventArgs(frm.toolPaste))
        Assert.Equal("ult res", UI(Function() frm.tbDest.Text & " " & frm.tbSrc.Text))

    End Sub

    <Fact>
    Public Sub OptionsAreKeptOnApplyAndDroppedOnCancel()
        Dim frm As frmMain = Harness.Start()
        Post(Sub() frm.mnuOptions.PerformClick())
        Dim dlg As frmOptions = CType(WaitForForm(GetType(frmOptions)), frmOptions)
        ' Index 4 of the options' encoding list is code page 949, as the check below shows.
        dlg.Invoke(Sub() dlg.cmbEncoding.SelectedIndex = 4)
        dlg.Invoke(Sub() dlg.numWordWarp.Value = 64)
        dlg.Invoke(Sub() dlg.numTrans.Value = 500)
        ' Apply stores all three values, which are read from the test thread once the posted
        ' command has ended.
        dlg.Invoke(Sub() dlg.mnuApply.PerformClick())
        Harness.Done()
        Assert.Equal("949 64 500", frm.clsPref.EncodingValue.CodePage & " " & frm.clsPref.WordWarpLimit & " " & frm.clsPref.TransLimit)

        Post(Sub() frm.mnuOptions.PerformClick())
        dlg = CType(WaitForForm(GetType(frmOptions)), frmOptions)
        dlg.Invoke(Sub() dlg.numTrans.Value = 7)
        ' Cancel drops the 7, so the value applied before stays.
        dlg.Invoke(Sub() dlg.mnuCancel.PerformClick())
        Harness.Done()
        Assert.Equal(500, frm.clsPref.TransLimit)
    End Sub

    <Fact>
    Public Sub AboutOpensAndCloses()
        Dim frm As frmMain = Harness.Start()
        Post(Sub() frm.mnuAbout.PerformClick())
        Dim dlg As frmAbout = CType(WaitForForm(GetType(frmAbout)), frmAbout)
        dlg.Invoke(Sub() dlg.mnuClose.PerformClick())
        Harness.Done()
        ' After Close, the About dialog is no longer visible.
        Assert.False(dlg.Visible)
    End Sub

    <Fact>
    Public Sub ALogLineIsAppendedToTheResultBox()
        Dim frm As frmMain = Harness.Start()
        UI(Sub() frm.tbDest.Text = "first")
        UI(Sub() frm.UpdateTextMethod("logged"))
        ' The log line goes on a new CRLF line after the existing text, as a run of non-space
        ' characters, then a tab, then the message.
        Assert.Matches("^first\r\n\S+.*\tlogged$", UI(Function() frm.tbDest.Text))
    End Sub
End Class
