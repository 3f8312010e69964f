Public Class StartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Quit()
    End Sub

    <Fact>
    Public Sub StartsWithOneEmptyUntitledDocument()
        Dim frm As frmMain = Harness.Start()
        Assert.Equal("Untitled1.txt", UI(Function() frm.Text))
        Assert.Equal(1, UI(Function() frm.clsData.Count))
        Assert.Equal("", UI(Function() frm.tbSrc.Text))
        Assert.True(UI(Function() frm.mnuView.MenuItems(8).Checked))
    End Sub
End Class
