Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as its users start it, mainModule.Main on its own UI thread, and lets a test
''' act on its forms there and answer its dialogs.
''' </summary>
Friend Module Harness
    ' Every run of the program uses one UI thread, as Mono's forms expect.
    Private ReadOnly queStarts As New Concurrent.BlockingCollection(Of String())
    Private ReadOnly evEnded As New AutoResetEvent(False)
    Private thApp As Thread
    Private bRunning As Boolean
    Public Main As frmMain
    Private arPosted As IAsyncResult

    ''' <summary>Starts with the settings of a fresh install.</summary>
    Public Function Start(ParamArray args() As String) As frmMain
        Quit()
        Registry.CurrentUser.DeleteSubKeyTree("Software\QuickTransMobile", False)
        Return Restart(args)
    End Function

    ''' <summary>Starts again with the settings that the last run left.</summary>
    Public Function Restart(ParamArray args() As String) As frmMain
        Quit()
        mainModule.sArg = ""
        If thApp Is Nothing Then
            thApp = New Thread(
                Sub()
                    For Each sArgs() As String In queStarts.GetConsumingEnumerable()
                        mainModule.Main(sArgs)
                        evEnded.Set()
                    Next
                End Sub)
            thApp.SetApartmentState(ApartmentState.STA)
            thApp.IsBackground = True
            thApp.Start()
        End If
        evEnded.Reset()
        bRunning = True
        queStarts.Add(args)
        Main = Nothing
        Main = CType(WaitForForm(GetType(frmMain)), frmMain)
        ' Form1_Load has run once the first document is there.
        Until(Function() UI(Function() Main.clsData.Count > 0))
        Return Main
    End Function

    Public Sub Quit()
        If Not bRunning Then Return
        bRunning = False
        ' The dialogs' default instances live on with the thread: each run gets new ones.
        Dim quit As Action =
            Sub()
                QuickTransMobile.My.MyProject.Forms.frmOpen = Nothing
                QuickTransMobile.My.MyProject.Forms.frmOptions = Nothing
                QuickTransMobile.My.MyProject.Forms.frmAbout = Nothing
                Application.ExitThread()
            End Sub
        If Not Main.IsDisposed Then Main.BeginInvoke(quit)
        evEnded.WaitOne(10000)
    End Sub

    Public Sub UI(ByVal act As Action)
        Main.Invoke(act)
    End Sub

    Public Function UI(Of T)(ByVal fn As Func(Of T)) As T
        Return CType(Main.Invoke(fn), T)
    End Function

    ''' <summary>Runs act on the UI thread without waiting, for a command that opens a dialog.</summary>
    Public Sub Post(ByVal act As Action)
        arPosted = Main.BeginInvoke(act)
    End Sub

    ''' <summary>Waits until the command last posted has run to its end.</summary>
    Public Sub Done()
        If Not arPosted.AsyncWaitHandle.WaitOne(20000) Then Throw New TimeoutException("the command did not end")
        Main.EndInvoke(arPosted)
    End Sub

    Public Sub Until(ByVal fnDone As Func(Of Boolean))
        Dim dtEnd As Date = Now.AddSeconds(20)
        While Not fnDone()
            If Now > dtEnd Then Throw New TimeoutException("condition not met")
            Thread.Sleep(50)
        End While
    End Sub

    Public Function WaitForForm(ByVal typForm As Type) As Form
        Dim dtEnd As Date = Now.AddSeconds(20)
        While Now < dtEnd
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray
                If typForm.IsInstanceOfType(frm) AndAlso frm IsNot Main AndAlso frm.IsHandleCreated AndAlso frm.Visible Then Return frm
            Next
            Thread.Sleep(50)
        End While
        Throw New TimeoutException(typForm.Name & " did not open; open: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType.Name & "/" & f.Text & "/" & CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)))))
    End Function

    ''' <summary>Waits for a message box, answers it and returns its text.</summary>
    Public Function Answer(ByVal result As DialogResult) As String
        Dim frm As Form = WaitForForm(GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic))
        Dim sText As String = CStr(frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
        frm.Invoke(Sub() frm.DialogResult = result)
        Return sText
    End Function

    ''' <summary>Raises a control's event on the UI thread, the way a click or key does.</summary>
    Public Sub Raise(ByVal target As Object, ByVal sMethod As String, ByVal e As EventArgs)
        UI(Sub() target.GetType.GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e}))
    End Sub

    ''' <summary>
    ''' Answers the file dialog that mnu opens: walks from the root folder to the folder of sPath
    ''' through the list, picks the encoding at nEncoding and chooses the file's name.
    ''' </summary>
    Public Sub ChooseFile(ByVal mnu As MenuItem, ByVal sPath As String, ByVal nEncoding As Integer)
        Post(Sub() mnu.PerformClick())
        Dim dlg As frmOpen = WaitForDialog()
        dlg.Invoke(
            Sub()
                For Each sFolder As String In Path.GetDirectoryName(sPath).Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                    OpenItem(dlg, sFolder)
                Next
                dlg.cmbEncoding.SelectedIndex = nEncoding
                dlg.tbFileName.Text = Path.GetFileName(sPath)
                dlg.btnOK.PerformClick()
            End Sub)
        Done()
    End Sub

    ''' <summary>Waits until the file dialog is open and has listed its folder.</summary>
    Public Function WaitForDialog() As frmOpen
        Dim dlg As frmOpen = CType(WaitForForm(GetType(frmOpen)), frmOpen)
        Until(Function() CBool(dlg.Invoke(Function() dlg.ListView1.Items.Count > 0)))
        Return dlg
    End Function

    ''' <summary>Opens a folder or file of the dialog's list, as its popup's 열기 does.</summary>
    Public Sub OpenItem(ByVal dlg As frmOpen, ByVal sName As String)
        Dim item As ListViewItem = dlg.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = sName)
        item.Focused = True
        item.Selected = True
        dlg.mnuPopupOpen.PerformClick()
    End Sub

    Public Function TempDir() As String
        Dim sDir As String = Path.Combine(Path.GetTempPath, "qtm-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sDir)
        Return sDir
    End Function
End Module
