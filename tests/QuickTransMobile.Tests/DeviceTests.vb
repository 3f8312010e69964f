Imports Microsoft.WindowsCE.Forms

''' <summary>Jobs 19 and 20: a path sent from another program, the on-screen keyboard.</summary>
Public Class DeviceTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so each test ends the
    ''' program's run and the next Start begins with a fresh form.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Quit()
    End Sub

    ''' <summary>Sends a string as another program does: one character a message, then a 0.</summary>
    Private Sub SendPath(ByVal sPath As String)
        ' The stub's FindWindow ignores the class name, so Nothing is enough; if no window has the
        ' caption, the zero handle makes each SendMessage below return False and fail the assert.
        Dim hWnd As IntPtr = CoreDll.FindWindow(Nothing, "QuickTransMobileMsgWnd")
        For Each ch As Char In sPath & ChrW(0)
            ' Each send returns only after the window's WndProc has run on the UI thread, so the
            ' asserts that follow see the effect of the final 0.
            Assert.True(CoreDll.SendMessage(hWnd, 1024, IntPtr.Zero, New IntPtr(AscW(ch))))
        Next
    End Sub

    <Fact>
    Public Sub APathSentByMessageOpensThatFile()
        Dim sPath As String = Path.Combine(Harness.TempDir(), "sent.txt")
        File.WriteAllText(sPath, "sent text")
        Dim frm As frmMain = Harness.Start()
        ' A path to a missing file leaves the document list as it started, with only
        ' Untitled1.txt.
        SendPath(sPath & ".missing")
        Assert.Equal(New String() {"Untitled1.txt"}, UI(Function() frm.clsData.Cast(Of Files).Select(Function(f) f.Name).ToArray))
        SendPath(sPath)
        Assert.Equal("sent text", UI(Function() frm.tbSrc.Text))
        Assert.Equal(sPath, UI(Function() frm.Text))
    End Sub

    <Fact>
    Public Sub TheKeyboardTakesItsHeightFromTheTextAreas()
        Dim frm As frmMain = Harness.Start()
        Dim nSrc As Integer = UI(Function() frm.pnlSrc.Height)
        UI(Sub() frm.InputPanel1.Enabled = True)
        Assert.True(UI(Function() frm.pnlSIP.Visible))
        ' 80 is the stub InputPanel's fixed keyboard height, and the source area gives up exactly
        ' that much, then gets it back when the keyboard is off.
        Assert.Equal(80, UI(Function() frm.pnlSIP.Height))
        Assert.Equal(nSrc - 80, UI(Function() frm.pnlSrc.Height))
        UI(Sub() frm.InputPanel1.Enabled = False)
        Assert.False(UI(Function() frm.pnlSIP.Visible))
        Assert.Equal(nSrc, UI(Function() frm.pnlSrc.Height))
    End Sub
End Class
