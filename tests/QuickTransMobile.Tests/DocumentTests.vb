Imports System.Text

''' <summary>Jobs 1 to 7: start, new, open, save, save as, switch, close.</summary>
Public Class DocumentTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new folder under the temp path, because xUnit makes one instance per test,
    ''' so no test sees another's files.
    ''' </summary>
    Private ReadOnly sDir As String = Harness.TempDir()

    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Quit()
    End Sub

    Private Function MenuTexts(ByVal frm As frmMain) As String()
        ' The document entries follow the first eight View menu items, and "*" marks the checked
        ' one, which is the current document; e.g. {"Untitled1.txt", "Untitled2.txt*"} means two
        ' documents with the second one shown.
        Return UI(Function() frm.mnuView.MenuItems.Cast(Of MenuItem).Skip(8).Select(Function(m) m.Text & If(m.Checked, "*", "")).ToArray)
    End Function

    <Fact>
    Public Sub StartsWithTheFileGivenOrAnEmptyDocument()
        Dim sPath As String = Path.Combine(sDir, "two words.txt")
        File.WriteAllText(sPath, "first line")
        ' The path is split at its space into two arguments, and the text check shows the program
        ' joins them back into one file name that opens as the only document.
        Dim frm As frmMain = Harness.Start(sPath.Split(" "c))
        Assert.Equal("first line", UI(Function() frm.tbSrc.Text))
        Assert.Equal(1, UI(Function() frm.clsData.Count))

        ' A missing start file still leaves one empty, current untitled document.
        frm = Harness.Start(Path.Combine(sDir, "missing.txt"))
        Assert.Equal(New String() {"Untitled1.txt*"}, MenuTexts(frm))
        Assert.Equal("", UI(Function() frm.tbSrc.Text))
    End Sub

    <Fact>
    Public Sub NewAddsAnotherUntitledDocument()
        Dim frm As frmMain = Harness.Start()
        UI(Sub() frm.mnuFileNew.PerformClick())
        ' Raise calls the toolbar's protected OnButtonClick as a tap on New would; with the
        ' starting document there are three, numbered upward, and the newest becomes current and
        ' gives the title.
        Raise(frm.toolMain, "OnButtonClick", New ToolBarButtonClickEventArgs(frm.toolNew))
        Assert.Equal(New String() {"Untitled1.txt", "Untitled2.txt", "Untitled3.txt*"}, MenuTexts(frm))
        Assert.Equal("Untitled3.txt", UI(Function() frm.Text))
        ' The empty Untitled3.txt gives its place to a file whose name holds "Untitled" and no number.
        Dim sPath As String = Path.Combine(sDir, "Untitled.txt")
        File.WriteAllText(sPath, "")
        ' The path is handed over with backslashes in place of the temp path's slashes.
        UI(Sub() frm.RespondToMessage(sPath.Replace("/", "\")))
        Post(Sub() frm.mnuFileNew.PerformClick())
        Harness.Done()
        ' The new document takes number 3 again, freed when Untitled3.txt gave its place, while
        ' the name "Untitled" without a number does not use a number up.
        Assert.Equal(New String() {"Untitled1.txt", "Untitled2.txt", "Untitled.txt", "Untitled3.txt*"}, MenuTexts(frm))
    End Sub

    <Fact>
    Public Sub OpenReadsTheChosenFileWithTheChosenEncoding()
        Dim sPath As String = Path.Combine(sDir, "korean.txt")
        ' Code page 949 bytes come back as the same text only if index 4 of the dialog's encoding
        ' list reads that code page.
        File.WriteAllBytes(sPath, Encoding.GetEncoding(949).GetBytes("안녕 세계"))
        Dim frm As frmMain = Harness.Start()
        Harness.ChooseFile(frm.mnuFileOpen, sPath, 4)
        ' The empty untitled document gave its place to the file.
        Assert.Equal(New String() {"korean.txt*"}, MenuTexts(frm))
        Assert.Equal("안녕 세계", UI(Function() frm.tbSrc.Text))

        ' A second file of the same name is refused.
        Dim sOther As String = Path.Combine(Harness.TempDir(), "korean.txt")
        File.WriteAllText(sOther, "other")
        ' The toolbar's 열기 opens the same dialog.
        Post(Sub() Raise(frm.toolMain, "OnButtonClick", New ToolBarButtonClickEventArgs(frm.toolOpen)))
        ' Cancelling the dialog that the toolbar opened shows it is the same frmOpen; Done then
        ' waits for the posted click to return.
        Dim dlg As frmOpen = Harness.WaitForDialog()
        dlg.Invoke(Sub() dlg.btnCancel.PerformClick())
        Harness.Done()
        ' This is posted, not run with UI, because the refusal shows a modal message box that
        ' would block a waiting call until it is answered.
        Post(Sub() frm.RespondToMessage(sOther.Replace("/", "\")))
        Assert.Contains("같은", Harness.Answer(DialogResult.OK))
        Harness.Done()
        Assert.Equal(1, UI(Function() frm.clsData.Count))
    End Sub

    <Fact>
    Public Sub TheDialogEntersFoldersAndGoesUp()
        Directory.CreateDirectory(Path.Combine(sDir, "inner"))
        File.WriteAllText(Path.Combine(sDir, "inner", "x.txt"), "x")
        Dim frm As frmMain = Harness.Start()
        Post(Sub() frm.mnuFileOpen.PerformClick())
        Dim dlg As frmOpen = Harness.WaitForDialog()
        Dim sItems As Func(Of String) = Function() String.Join(",", dlg.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        dlg.Invoke(
            Sub()
                ' The dialog starts at the root, so each part of the temp path is opened in turn;
                ' splitting on "/" relies on a slash-separated temp path.
                For Each sFolder As String In (sDir & "/inner").Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                    OpenItem(dlg, sFolder)
                Next
            End Sub)
        ' ".." comes first in a folder's list, ahead of its entries.
        Assert.Equal("..,x.txt", dlg.Invoke(sItems))
        dlg.Invoke(Sub() OpenItem(dlg, ".."))
        ' ".." returns to sDir, which holds only the folder inner.
        Assert.Equal("..,inner", dlg.Invoke(sItems))
        ' Going up once more lists the temp folder, where sDir's own name is one of the items.
        dlg.Invoke(Sub() dlg.mnuMainUp.PerformClick())
        Assert.Contains(Path.GetFileName(sDir), CStr(dlg.Invoke(sItems)))
        dlg.Invoke(Sub() dlg.mnuPopupUp.PerformClick())
        ' With the temp folder one level below the root, as /tmp is, this second step up reaches
        ' the root, which the dialog shows as a backslash.
        Assert.Equal("\", dlg.Invoke(Function() dlg.tbCurPath.Text))
        dlg.Invoke(Sub() dlg.btnCancel.PerformClick())
    End Sub

    <Fact>
    Public Sub ALargeFileTurnsWordWrapOff()
        Dim sPath As String = Path.Combine(sDir, "large.txt")
        ' 2000 lines of 22 characters each make 44,000 characters, enough to bring up the notice
        ' about automatic word wrap.
        File.WriteAllText(sPath, String.Concat(Enumerable.Repeat("a few words on a line" & vbLf, 2000)))
        Dim frm As frmMain = Harness.Start()
        ' Posted because opening the large file shows a message box that must be answered first.
        Post(Sub() frm.RespondToMessage(sPath))
        Assert.Contains("자동 줄바꿈", Harness.Answer(DialogResult.OK))
        Harness.Done()
        Assert.Equal(sPath, UI(Function() frm.Text))
        ' Or of the two Booleans is False only when both the box's wrap and the menu check are
        ' off.
        Assert.False(UI(Function() frm.tbSrc.WordWrap Or frm.mnuWordwarp.Checked))
    End Sub

    <Fact>
    Public Sub SaveWritesTheTextWithItsByteOrderMark()
        Dim sPath As String = Path.Combine(sDir, "save.txt")
        File.WriteAllText(sPath, "old")
        Dim frm As frmMain = Harness.Start(sPath)
        UI(Sub() frm.tbSrc.Text = "new text")
        Raise(frm.toolMain, "OnButtonClick", New ToolBarButtonClickEventArgs(frm.toolSave))
        ' EF BB BF is the UTF-8 byte order mark, so with fresh-install settings Save writes UTF-8
        ' with the mark in front.
        Assert.Equal(New Byte() {&HEF, &HBB, &HBF}.Concat(Encoding.UTF8.GetBytes("new text")), File.ReadAllBytes(sPath))

        ' An untitled document goes to Save As.
        UI(Sub() frm.mnuFileNew.PerformClick())
        UI(Sub() frm.tbSrc.Text = "untitled text")
        ' Save on an untitled document opens the file dialog as Save As; with encoding index 3,
        ' File.ReadAllText reads the result back as the same text.
        Harness.ChooseFile(frm.mnuFileSave, Path.Combine(sDir, "named.txt"), 3)
        Assert.Equal("untitled text", File.ReadAllText(Path.Combine(sDir, "named.txt")))
    End Sub

    <Fact>
    Public Sub SaveAsWritesUnderTheNewNameAndEncoding()
        Dim frm As frmMain = Harness.Start()
        UI(Sub() frm.tbSrc.Text = "가나")
        Harness.ChooseFile(frm.mnuFileSaveas, Path.Combine(sDir, "utf16.txt"), 1)
        ' FE FF is the big-endian UTF-16 mark, and 가 (U+AC00) and 나 (U+B098) follow as AC 00 and
        ' B0 98, high byte first, so index 1 is big-endian UTF-16.
        Assert.Equal(New Byte() {&HFE, &HFF, &HAC, &H0, &HB0, &H98}, File.ReadAllBytes(Path.Combine(sDir, "utf16.txt")))
        Assert.Equal("utf16.txt", UI(Function() frm.Text))
        ' Save As renames the current entry in the list rather than adding one.
        Assert.Equal(New String() {"utf16.txt*"}, MenuTexts(frm))
    End Sub

    <Fact>
    Public Sub SwitchingKeepsTheEditsOfTheDocumentLeft()
        Dim frm As frmMain = Harness.Start()
        UI(Sub() frm.tbSrc.Text = "first")
        UI(Sub() frm.mnuFileNew.PerformClick())
        UI(Sub() frm.tbSrc.Text = "second")
        ' Item 8 is the first document's entry; switching away from the second document keeps its
        ' "second" text, which item 9 brings back.
        UI(Sub() frm.mnuView.MenuItems(8).PerformClick())
        Assert.Equal("first", UI(Function() frm.tbSrc.Text))
        Assert.Equal(New String() {"Untitled1.txt*", "Untitled2.txt"}, MenuTexts(frm))
        UI(Sub() frm.mnuView.MenuItems(9).PerformClick())
        Assert.Equal("second", UI(Function() frm.tbSrc.Text))
    End Sub

    <Fact>
    Public Sub CloseAsksToSaveAChangedDocument()
        Dim sPath As String = Path.Combine(sDir, "close.txt")
        File.WriteAllText(sPath, "saved")
        Dim frm As frmMain = Harness.Start(sPath)
        UI(Sub() frm.tbSrc.Text = "changed")
        Post(Sub() frm.mnuClose.PerformClick())
        ' Cancel leaves the changed document open, so the title keeps its path.
        Harness.Answer(DialogResult.Cancel)
        Harness.Done()
        Assert.Equal(sPath, UI(Function() frm.Text))

        Post(Sub() frm.mnuClose.PerformClick())
        ' Yes saves the edits and closes; closing the last document leaves a fresh Untitled1.txt.
        Harness.Answer(DialogResult.Yes)
        Harness.Done()
        Assert.Equal("Untitled1.txt", UI(Function() frm.Text))
        Assert.Equal("changed", File.ReadAllText(sPath))

        ' Yes for an untitled document whose Save As is cancelled keeps it open.
        UI(Sub() frm.tbSrc.Text = "unsaved")
        Post(Sub() frm.mnuClose.PerformClick())
        Harness.Answer(DialogResult.Yes)
        ' Yes on an untitled document leads to Save As, and cancelling it keeps the document and
        ' its text.
        Dim dlg As frmOpen = Harness.WaitForDialog()
        dlg.Invoke(Sub() dlg.btnCancel.PerformClick())
        Harness.Done()
        Assert.Equal("unsaved", UI(Function() frm.tbSrc.Text))

        ' No drops the edits; close all leaves one empty document.
        UI(Sub() frm.tbSrc.Text = "dropped")
        UI(Sub() frm.mnuFileNew.PerformClick())
        Post(Sub() frm.mnuCloseAll.PerformClick())
        ' One answer is enough here, because only the first document was changed and the new one
        ' is empty.
        Harness.Answer(DialogResult.No)
        Harness.Done()
        Assert.Equal(New String() {"Untitled1.txt*"}, MenuTexts(frm))
        Assert.Equal("", UI(Function() frm.tbSrc.Text))

        UI(Sub() frm.mnuQuit.PerformClick())
        ' The form may close after the click has returned, so the check polls until it is gone or
        ' hidden.
        Until(Function() frm.IsDisposed OrElse Not frm.Visible)
    End Sub
End Class
