''' <summary>
''' Jobs 8 to 10: translate through the stand-in server, the translation bar, the result pane.
''' </summary>
Public Class TranslationTests
    Implements IDisposable

    Shared Sub New()
        ' As the start command's http_proxy does, every request goes to the stand-in.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & TransServer.TransServer.Start(0))
    End Sub

    ''' <summary>
    ''' xUnit disposes each test's instance, so the harness is quit after every test and the next
    ''' Harness.Start begins afresh.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Quit()
    End Sub

    ''' <summary>
    ''' Engine goes first because the engine decides which source and target languages the lists
    ''' offer, so setting a language before the engine could pick from the wrong list.
    ''' </summary>
    Private Sub Choose(ByVal frm As frmMain, ByVal sEngine As String, ByVal sSrc As String, ByVal sDest As String)
        UI(Sub() frm.cmbEngine.SelectedItem = sEngine)
        UI(Sub() frm.cmbSrc.SelectedItem = sSrc)
        UI(Sub() frm.cmbDest.SelectedItem = sDest)
    End Sub

    ''' <summary>
    ''' Clearing tbDest first makes the wait end only on a new answer, not on text left from an
    ''' earlier call; an empty answer would keep Until waiting.
    ''' </summary>
    Private Function Translated(ByVal frm As frmMain, ByVal act As Action) As String
        UI(Sub() frm.tbDest.Text = "")
        UI(act)
        Until(Function() UI(Function() frm.tbDest.Text) <> "")
        Return UI(Function() frm.tbDest.Text)
    End Function

    <Fact>
    Public Sub TranslateShowsTheResultInTheResultPane()
        Dim frm As frmMain = Harness.Start()
        UI(Sub() frm.tbSrc.Text = "hello world")
        ' The result pane stays hidden until the first translation.
        Assert.False(UI(Function() frm.pnlDest.Visible))
        Assert.Equal("안녕하세요 세계", Translated(frm, Sub() frm.mnuTranslate.PerformClick()))
        Assert.True(UI(Function() frm.pnlDest.Visible))
        Assert.Equal("안녕하세요 세계", Translated(frm, Sub() Raise(frm.toolMain, "OnButtonClick", New ToolBarButtonClickEventArgs(frm.toolTrans))))
        ' The popup's 번역 takes the selection only.
        UI(Sub() frm.tbSrc.Select(6, 5))
        ' From "hello world", Select(6, 5) picks "world", so only that word is sent and comes back
        ' as 세계.
        Assert.Equal("세계", Translated(frm, Sub() frm.mnuPopupTrans.PerformClick()))
    End Sub

    <Fact>
    Public Sub EachEnginesAnswerIsCutOutRight()
        Dim frm As frmMain = Harness.Start()
        ' Embedded quotes and a line break check that each engine's reply keeps both when its text
        ' is cut out.
        UI(Sub() frm.tbSrc.Text = "good ""morning""" & vbCrLf & "cat")
        Choose(frm, "Google", "영어", "일본어")
        Assert.Equal("良い ""morning""" & vbCrLf & "猫", Translated(frm, Sub() frm.mnuTranslate.PerformClick()))
        Choose(frm, "BabelFish", "영어", "한국어")
        Assert.Equal("좋은 ""morning""" & vbCrLf & "고양이", Translated(frm, Sub() frm.mnuTranslate.PerformClick()))
        UI(Sub() frm.tbSrc.Text = "고양이 개" & vbCrLf & "물")
        Choose(frm, "OCN", "한국어", "일본어")
        Assert.Equal("猫 犬" & vbCrLf & "水", Translated(frm, Sub() frm.mnuTranslate.PerformClick()))
        UI(Sub() frm.tbSrc.Text = "猫 ""犬""" & vbCrLf & "水")
        Choose(frm, "Naver", "일본어", "한국어")
        ' A word in quotes is not in the glossary and passes through.
        Assert.Equal("고양이 ""犬""" & vbCrLf & "물", Translated(frm, Sub() frm.mnuTranslate.PerformClick()))
    End Sub

    <Fact>
    Public Sub MoreThanTheLimitIsCutWithAMessage()
        Dim frm As frmMain = Harness.Start()
        ' With the limit at 5, "hello world" (11 characters) is cut to "hello", which the server
        ' gives back as 안녕하세요.
        frm.clsPref.TransLimit = 5
        UI(Sub() frm.tbSrc.Text = "hello world")
        ' Post is used because the limit message box blocks; Harness.Answer dismisses it with OK
        ' and returns its text.
        Post(Sub() frm.mnuTranslate.PerformClick())
        Assert.Contains("5", Harness.Answer(DialogResult.OK))
        Until(Function() UI(Function() frm.tbDest.Text) <> "")
        Assert.Equal("안녕하세요", UI(Function() frm.tbDest.Text))
    End Sub

    <Fact>
    Public Sub TheBarOffersEachEnginesPairsAndKeepsTheChoice()
        Dim frm As frmMain = Harness.Start()
        ' Lists a combo's items joined by commas, read on the UI thread.
        Dim items As Func(Of ComboBox, String) = Function(cmb) UI(Function() String.Join(",", cmb.Items.Cast(Of Object)))
        Choose(frm, "Naver", "한국어", "일본어")
        Assert.Equal("일본어,한국어", items(frm.cmbSrc))
        Assert.Equal("일본어", items(frm.cmbDest))
        Choose(frm, "BabelFish", "중국어", "영어")
        Assert.Equal("영어", items(frm.cmbDest))
        Choose(frm, "OCN", "일본어", "영어")
        Assert.Equal("영어,한국어", items(frm.cmbDest))

        ' After a restart, the last engine and language pair must come back as they were chosen.
        frm = Harness.Restart()
        Assert.Equal("OCN 일본어 영어", UI(Function() frm.cmbEngine.Text & " " & frm.cmbSrc.Text & " " & frm.cmbDest.Text))
    End Sub

    <Fact>
    Public Sub TheResultPaneShowsHidesAndKeepsItsHeight()
        Dim frm As frmMain = Harness.Start()
        UI(Sub() frm.mnuToolDest.PerformClick())
        Assert.True(UI(Function() frm.pnlDest.Visible And frm.mnuToolDest.Checked))
        Dim nSrc As Integer = UI(Function() frm.pnlSrc.Height)
        ' Dragging on the form 50 above the split moves it there, less the gaps it keeps.
        Raise(frm, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 10, UI(Function() frm.pnlSrc.Bottom) - 50, 0))
        ' For example, if nSrc were 200 the source pane would become 144 high.
        Assert.Equal(nSrc - 56, UI(Function() frm.pnlSrc.Height))
        Dim nDest As Integer = UI(Function() frm.pnlDest.Height)
        UI(Sub() frm.mnuToolDest.PerformClick())
        Assert.False(UI(Function() frm.pnlDest.Visible Or frm.mnuToolDest.Checked))
        ' With the result pane hidden, the source pane takes all the client height below the
        ' toolbar.
        Assert.Equal(UI(Function() frm.ClientSize.Height - frm.toolMain.Height), UI(Function() frm.pnlSrc.Height))

        ' The pane is shown again before the restart so its kept height can be checked against the
        ' height after dragging.
        UI(Sub() frm.mnuToolDest.PerformClick())
        frm = Harness.Restart()
        Assert.True(UI(Function() frm.pnlDest.Visible))
        Assert.Equal(nDest, UI(Function() frm.pnlDest.Height))
    End Sub
End Class
