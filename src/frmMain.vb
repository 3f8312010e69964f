''' <summary>
''' The main editor window keeps the open documents in clsData and shows the selected one in tbSrc.
''' It handles opening, saving and closing with change prompts, forward and backward search and
''' replace with an optional whole-word rule, font and encoding bars, and translation of text into
''' tbDest on a worker thread. Preferences in clsPref are applied during Load and written back as
''' the user changes combos, toggles and fonts; bInited keeps the writes made while loading from
''' counting as user changes. Every image choice branches on AutoScaleDimensions.Width below 192,
''' picking the small resource set or the larger "L" set, so new images need both variants.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Brings the window forward and, when given the path of an existing file, opens it with the
    ''' preferred encoding through FileOpen. An empty string only activates the window, and any
    ''' exception is caught and dropped without a message.
    ''' </summary>
    Public Sub RespondToMessage(ByVal sMsg As String)
        Try
            Activate()
            If Not sMsg = "" Then
                Dim freshFile As New System.IO.FileInfo(sMsg)
                If freshFile.Exists Then
                    FileOpen(sMsg, clsPref.EncodingValue)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The open-document list: SelectedItem is the document whose text is in tbSrc, and open, save,
    ''' close and encoding change all read or update it.
    ''' </summary>
    Public clsData As New clsFile
    ''' <summary>
    ''' Preferences are read in InitFromPrefs and written back by the combo, font, toggle and
    ''' word-wrap handlers.
    ''' </summary>
    Public clsPref As New clsPreferences
    Private clsControl As New clsFormControl
    Private clsTrans As New clsWebTrans
    ''' <summary>
    ''' Copied from mainModule when the form is constructed; Form1_Load opens it as a file when it
    ''' names one that exists.
    ''' </summary>
    Dim sArg As String = mainModule.sArg
    ''' <summary>
    ''' Stays False until Load has opened the first document, so the cmbSrc and cmbDest handlers
    ''' don't store the indexes that InitFromPrefs sets.
    ''' </summary>
    Private bInited As Boolean
    ''' <summary>
    ''' The text box that toolbar cut, copy and paste act on; MultiTextBox_GotFocus keeps it current
    ''' and Load starts it at tbSrc.
    ''' </summary>
    Private tbLastFocused As TextBox
    Dim MsgWnd As MsgWindow

#Region " Form초기화 "

    ''' <summary>
    ''' MsgWnd is built after InitializeComponent, so the form is fully constructed when it is
    ''' passed Me, and its Text is then set to a fixed string.
    ''' </summary>
    Public Sub New()

        ' 디자이너에서 이 메서드를 호출해야 합니다.
        InitializeComponent()

        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하세요.
        MsgWnd = New MsgWindow(Me)
        MsgWnd.Text = "QuickTransMobileMsgWnd"

    End Sub

#End Region


    ''' <summary>
    ''' The order matters: the encoding combo is filled before InitFromPrefs selects an index in it,
    ''' and clsTrans gets its combos before InitFromPrefs sets cmbEngine and cmbSrc, whose change
    ''' handlers call into clsTrans.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' 파라메타
            bInited = False

            ' 아이콘 초기화
            InitIcons()

            ' 도구모음 초기화
            InitEncodingCombo()
            clsData.Init(mnuView)
            clsTrans.Init(cmbEngine, cmbSrc, cmbDest)
            clsControl.Init(Me, pnlSrc, pnlDest, pnlEncoding, pnlFontOption, pnlTransOption, pnlSearch, pnlReplace, pnlSIP, InputPanel1)

            ' 환경설정 불러옴
            InitFromPrefs()

            ' 폼 초기화
            clsControl.Resize()

            ' No argument gives a blank document, an existing file is opened with the preferred
            ' encoding, and a path that doesn't exist also falls back to a blank document.
            If sArg = "" Then
                NewFile()
            Else
                Dim freshFile As New System.IO.FileInfo(sArg)
                If freshFile.Exists Then
                    FileOpen(sArg, clsPref.EncodingValue)
                Else
                    NewFile()
                End If
            End If
            ' These two are set only after a document is loaded, so combo changes made during Load
            ' are never saved as preferences.
            tbLastFocused = tbSrc
            bInited = True

        Catch ex1 As Exception When sArg <> ""
            NewFile()
        Catch ex As Exception
            MsgBox("FormLoad에서 오류가 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

#Region " 초기화 "

    ''' <summary>
    ''' Loads the toolbar images and the images of the search and font picture buttons at the size
    ''' that matches the screen scale. The order of the Add calls fixes each image's index in
    ''' imgIcon.
    ''' </summary>
    Private Sub InitIcons()
        Try
            ' Clearing first means a second call replaces the images instead of appending a second
            ' set after the first.
            imgIcon.Images.Clear()
            If Me.AutoScaleDimensions.Width < 192 Then
                'QVGA(240 X 320) 32Bit 색상 : DPI:96, W:96, H:96
                imgIcon.ImageSize = New Size(16, 16)

                imgIcon.Images.Add(My.Resources._new)
                imgIcon.Images.Add(My.Resources.open)
                imgIcon.Images.Add(My.Resources.save)
                imgIcon.Images.Add(My.Resources.trans)

                imgIcon.Images.Add(My.Resources.cut)
                imgIcon.Images.Add(My.Resources.copy)
                imgIcon.Images.Add(My.Resources.paste)

                picBold.Image = My.Resources.bold

                picPrev.Image = My.Resources.prev
                picNext.Image = My.Resources._next
                picCase.Image = My.Resources._case
                picWord.Image = My.Resources.word
                picReplace.Image = My.Resources.replace
                picReplaceAll.Image = My.Resources.replaceall
            Else
                ' Sample : HVGA(480x640) 32Bit 색상 : DPI:192, W:48, H:192
                imgIcon.ImageSize = New Size(32, 32)

                imgIcon.Images.Add(My.Resources.newL)
                imgIcon.Images.Add(My.Resources.openL)
                imgIcon.Images.Add(My.Resources.saveL)
                imgIcon.Images.Add(My.Resources.transL)

                imgIcon.Images.Add(My.Resources.cutL)
                imgIcon.Images.Add(My.Resources.copyL)
                imgIcon.Images.Add(My.Resources.pasteL)

                picBold.Image = My.Resources.boldL

                picPrev.Image = My.Resources.prevL
                picNext.Image = My.Resources.nextL
                picCase.Image = My.Resources.caseL
                picWord.Image = My.Resources.wordL
                picReplace.Image = My.Resources.replaceL
                picReplaceAll.Image = My.Resources.replaceallL
            End If
        Catch ex As Exception
            MsgBox("InitIcons" & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the stored preferences to the panels, combos, fonts, word wrap and toggle images;
    ''' any exception stops the remaining steps and is shown in a message box.
    ''' </summary>
    Private Sub InitFromPrefs()
        Try
            pnlDest.Height = clsPref.DestHeight
            ' Setting cmbEngine before cmbSrc, and cmbSrc before cmbDest, lets each change handler
            ' refresh the next combo (UpdateCmbSrc, then UpdateCmbDest) before that combo's stored
            ' index is applied.
            cmbEngine.SelectedIndex = clsPref.EngineIndex
            cmbSrc.SelectedIndex = clsPref.SrcIndex
            cmbDest.SelectedIndex = clsPref.DestIndex
            cmbEncoding.SelectedIndex = frmOpen.GetEncodingIndex(clsPref.EncodingValue)

            ' 폰트 콤보 초기화
            Dim lngX As Integer
            'Limit each combo box to the number
            'of fonts available on the system
            Dim fcCollection As _
                New System.Drawing.Text.InstalledFontCollection()
            ' Every installed font family becomes an item, so the stored font name can only be
            ' selected if it is installed.
            For Each f As System.Drawing.FontFamily In _
                fcCollection.Families
                cmbFont.Items.Add(f.Name)
            Next f
            Dim anotherFont = clsPref.FontName
            ' Exact, case-sensitive comparison against each item; the check on SelectedIndex below
            ' relies on setting Text to a listed name selecting that item.
            For lngX = 0 To cmbFont.Items.Count - 1
                If anotherFont = cmbFont.Items(lngX).ToString Then
                    cmbFont.Text = anotherFont
                    Exit For
                End If
            Next

            ' A stored font that isn't installed leaves SelectedIndex at -1: the combo shows
            ' Tahoma and the text boxes keep their designer font instead of receiving the stored
            ' font, size and style.
            If cmbFont.SelectedIndex = -1 Then
                cmbFont.Text = "Tahoma"
            Else
                ' clsPref.FontBold holds a FontStyle value.
                Dim ffFont As New Font(clsPref.FontName, clsPref.FontSize, CType(clsPref.FontBold, FontStyle))
                tbSrc.Font = ffFont
                tbDest.Font = ffFont
            End If

            ' 글꼴 크기 콤보 초기화
            cmbFontSize.Text = clsPref.FontSize

            ' 글꼴 굵기 콤보 초기화
            If clsPref.FontBold = FontStyle.Bold Then
                If Me.AutoScaleDimensions.Width < 192 Then
                    picBold.Image = My.Resources.bold_p
                Else
                    picBold.Image = My.Resources.boldL_p
                End If
            End If
            ' Here's a handful of editor-style font sizes to view
            cmbFontSize.Items.Add(8)
            cmbFontSize.Items.Add(9)
            cmbFontSize.Items.Add(10)
            cmbFontSize.Items.Add(12)
            cmbFontSize.Items.Add(18)
            cmbFontSize.Items.Add(24)
            cmbFontSize.Items.Add(30)

            ' Both panes and the menu check start from the one stored value, which keeps them in
            ' step for mnuWordWarp_Click, which flips each pane separately.
            mnuWordwarp.Checked = clsPref.Wordwarp
            tbSrc.WordWrap = mnuWordwarp.Checked
            tbDest.WordWrap = mnuWordwarp.Checked

            ' Each toggle is called twice so the flag ends where it started while its image ends
            ' up right. For example, with CaseSensetive False, the first call shows the pressed
            ' image and sets True, and the second shows the plain image and sets False again; a
            ' stored True ends with the pressed image.
            TogleCaseSensetive()
            TogleCaseSensetive()
            TogleMatchWord()
            TogleMatchWord()

            ' A panel's Enabled property is its on/off state; Visible and the menu check copy it,
            ' and mnuTranslate_Click tests pnlDest.Enabled.
            pnlDest.Enabled = clsPref.ToolDest
            pnlDest.Visible = pnlDest.Enabled
            mnuToolDest.Checked = pnlDest.Enabled

            pnlFontOption.Enabled = clsPref.ToolFont
            pnlFontOption.Visible = pnlFontOption.Enabled
            mnuToolFont.Checked = pnlFontOption.Enabled

            pnlTransOption.Enabled = clsPref.ToolTrans
            pnlTransOption.Visible = pnlTransOption.Enabled
            mnuToolTrans.Checked = pnlTransOption.Enabled

        Catch ex As Exception
            MsgBox("InitFromPrefs" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The items come from frmOpen.sEncodingName in order, and the rest of the form treats a
    ''' cmbEncoding index and a frmOpen encoding index as the same number.
    ''' </summary>
    Private Sub InitEncodingCombo()
        Dim eachEncoding As String
        For Each eachEncoding In frmOpen.sEncodingName
            cmbEncoding.Items.Add(eachEncoding)
        Next
    End Sub

#End Region

#Region " 리사이즈 및 SIP "

    ''' <summary>
    ''' The debug line writes the pointer and panel positions on every move, pressed or not.
    ''' </summary>
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Debug.WriteLine("Y:" & e.Y & " | Dest.Top:" & pnlDest.Top & " | Src.H:" & pnlSrc.Height & " | Sum:" & pnlSrc.Top + pnlSrc.Height)
        ' Only Y positions more than 20 pixels inside the source and destination area are passed
        ' on, and only while the button is down: the device's stylus moves only when it touches.
        If e.Button = MouseButtons.Left And e.Y > pnlSrc.Top + 20 And e.Y < pnlSrc.Height + pnlDest.Height - 20 Then
            ' For example, with pnlSrc.Top at 30 and the two panel heights at 150 and 100, only
            ' drags with Y between 51 and 229 reach DynamicResize.
            clsControl.DynamicResize(e.Y)
        End If
    End Sub

    ''' <summary>
    ''' The Static sizes start at 0, so the first paint always relayouts; after that
    ''' clsControl.Resize runs only when the form's width or height has changed since the last paint
    ''' that relaid it out.
    ''' </summary>
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Static nHeight As Integer
        Static nWidth As Integer
        If Not nWidth = Me.Width Or Not nHeight = Me.Height Then
            clsControl.Resize()
            nWidth = Me.Width
            nHeight = Me.Height
        End If
    End Sub

    ''' <summary>
    ''' Not wired to any event with Handles; InputPanel1_EnabledChanged1 is the handler that
    ''' receives InputPanel1.EnabledChanged.
    ''' </summary>
    Private Sub InputPanel1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        clsControl.TogleSIP()
    End Sub

#End Region

#Region " 파일 열기/저장 "

    ''' <summary>
    ''' A cancelled dialog is expected to yield an empty path, which FileOpen ignores; the encoding
    ''' chosen in the dialog is passed along.
    ''' </summary>
    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
        Try
            Dim sPath As String = ShowOpenDialog()
            FileOpen(sPath, frmOpen.Encoding())
        Catch ex As Exception
            MsgBox("mnuFileOpen_Click 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the file at sPath to clsData and shows it, reading it with objEncode, or with the
    ''' preferred encoding when objEncode is Nothing. A missing file or an empty path does nothing.
    ''' </summary>
    Private Sub FileOpen(ByVal sPath As String, Optional ByVal objEncode As System.Text.Encoding = Nothing)
        Try
            If Not sPath = "" Then
                Dim newFile As New System.IO.FileInfo(sPath)
                If newFile.Exists Then
                    ' InStrRev gives the 1-based position of the last backslash, which as a
                    ' 0-based start is the next character. For "\My Documents\a.txt" it returns 14
                    ' and Substring(14) is "a.txt"; a path without a backslash gives 0 and the
                    ' whole path.
                    Dim sName As String = sPath.Substring(InStrRev(sPath, "\"))
                    Dim i As Integer
                    ' Open documents are matched by file name only, so two files with the same
                    ' name in different folders cannot be open together. An empty document with
                    ' the matching name "Untitled1.txt" is let through.
                    For i = 0 To clsData.Count - 1
                        If sName = clsData.Item(i).Name Then

                            ' no name이고 비어있을 때는 창을 닫고 파일을 연다.
                            If sName = "Untitled1.txt" And tbSrc.Text = "" Then
                            Else
                                MsgBox("이름이 같은 파일은 동시에 열 수 없습니다.")
                                Exit Sub
                            End If
                        End If

                    Next i
                    ' An empty untitled document that is selected is dropped, so opening a file
                    ' replaces the blank one created at start-up or by New.
                    If clsData.Count > 0 Then
                        If clsData.NonameCount > 0 And InStr(clsData.SelectedItem.Name, "Untitled") > 0 And tbSrc.Text = "" Then
                            clsData.Remove(clsData.SelectedIndex)
                        End If
                    End If
                    ' 신규 파일 생성
                    If objEncode Is Nothing Then
                        clsData.Add(sPath, clsPref.EncodingValue)
                    Else
                        clsData.Add(sPath, objEncode)
                    End If

                    ' The new document is read back as the last item, which relies on Add
                    ' appending; the encoding combo then shows the encoding it was read with.
                    cmbEncoding.SelectedIndex = frmOpen.GetEncodingIndex(clsData.Item(clsData.Count - 1).Encoding())

                    ' The limit is in units of 1024 characters of loaded text: a WordWarpLimit of
                    ' 64 gives 65536, so a 70000-character file turns word wrap off through the
                    ' menu handler, which also saves the setting.
                    Dim nLimit As Integer = clsPref.WordWarpLimit * 1024
                    If clsData.Item(clsData.Count - 1).Data.Length > nLimit Then
                        If mnuWordwarp.Checked = True Then
                            MsgBox("파일용량이 크므로 속도 개선을 위해 자동 줄바꿈 기능을 끕니다.")
                            mnuWordWarp_Click(Me, New System.EventArgs)
                        End If
                    End If
                    ' The text is assigned after the word-wrap decision, so a large file is never
                    ' laid out with wrapping on.
                    tbSrc.Text = clsData.Item(clsData.Count - 1).Data
                End If
            End If
        Catch ex As Exception
            MsgBox("FileOpen 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for a new path and saves the selected document's text there in the encoding chosen in
    ''' the dialog; an empty path from the dialog writes nothing.
    ''' </summary>
    Private Sub mnuFileSaveas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileSaveas.Click
        Try
            Dim sTransPath As String
            ' The folder part keeps the trailing backslash: "\Temp\a.txt" gives "\Temp\". A
            ' non-empty path without a backslash is treated as the root "\", while a document that
            ' has no path yet leaves it empty, so the dialog keeps its own folder.
            Dim sCurrDir As String = clsData.SelectedItem.Path.Substring(0, InStrRev(clsData.SelectedItem.Path, "\"))
            If sCurrDir = "" And Not clsData.SelectedItem.Path = "" Then
                sCurrDir = "\"
            End If
            sTransPath = ShowSaveAsDialog(sCurrDir)
            If Not sTransPath = "" Then
                clsData.SelectedItem.SaveFile(tbSrc.Text, sTransPath, frmOpen.Encoding(), clsData.SelectedItem.IsNoname)
                ' The encoding combo is moved to the encoding just saved with.
                cmbEncoding.SelectedIndex = frmOpen.GetEncodingIndex(frmOpen.Encoding)
            End If
        Catch ex As Exception
            MsgBox("mnuFileSaveas_Click 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub FileSave(ByVal sSaveData As String, ByVal sFilePath As String, ByVal objEncode As System.Text.Encoding)
        clsData.SelectedItem.SaveFile(sSaveData, sFilePath, objEncode, clsData.SelectedItem.IsNoname)
    End Sub

    Private Sub mnuEncodingAnsi_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim bytSource() As Byte = System.Text.Encoding.Unicode.GetBytes(tbSrc.Text)
            Dim bytResult() As Byte = System.Text.Encoding.Convert(System.Text.Encoding.GetEncoding(949), System.Text.Encoding.Unicode, bytSource)
            tbSrc.Text = System.Text.Encoding.Unicode.GetString(bytResult, 0, UBound(bytResult) + 1)
        Catch ex As Exception
            MsgBox("mnuEncodingAnsi_Click 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the selected document repeatedly with FileClose(True); a False result means the user
    ''' cancelled a save, so the quit stops and the remaining documents stay open. The application
    ''' exits only once the list is empty.
    ''' </summary>
    Private Sub mnuQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuQuit.Click
        Try
            While clsData.Count > 0
                If Not FileClose(True) Then
                    Exit Sub
                End If
            End While
            Application.Exit()
        Catch ex As Exception
            MsgBox("mnuCloseAll_Click 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub
#End Region

#Region " 도구모음 "

    ''' <summary>
    ''' Each tool toggle returns the bar's new state, which the menu check mirrors.
    ''' </summary>
    Private Sub mnuToolFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolFont.Click
        mnuToolFont.Checked = clsControl.TogleFont()
    End Sub

    Private Sub mnuToolTrans_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolTrans.Click
        mnuToolTrans.Checked = clsControl.TogleTrans()
    End Sub

    ''' <summary>
    ''' Search and Replace both get both menu items, so each toggle can also update the other bar's
    ''' check.
    ''' </summary>
    Private Sub mnuToolSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolSearch.Click
        mnuToolSearch.Checked = clsControl.TogleFind(mnuToolSearch, mnuToolReplace)
    End Sub

    Private Sub mnuToolReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolReplace.Click
        mnuToolReplace.Checked = clsControl.TogleReplace(mnuToolSearch, mnuToolReplace)
    End Sub

    ''' <summary>
    ''' Each pane flips on its own, and they stay in step only because InitFromPrefs sets both from
    ''' one value. The menu check and the stored preference follow tbSrc.
    ''' </summary>
    Private Sub mnuWordWarp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWordwarp.Click
        tbSrc.WordWrap = Not tbSrc.WordWrap
        tbDest.WordWrap = Not tbDest.WordWrap
        mnuWordwarp.Checked = tbSrc.WordWrap
        clsPref.Wordwarp = tbSrc.WordWrap
    End Sub

    ''' <summary>
    ''' The source languages are refreshed on every change, but the first change is not saved as a
    ''' preference. The Static flag outlives the call, so only one change per form instance is
    ''' skipped.
    ''' </summary>
    Private Sub cmbEngine_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEngine.SelectedIndexChanged
        Static bFirst As Boolean = False
        clsTrans.UpdateCmbSrc()
        If bFirst = False Then
            bFirst = True
        Else
            clsPref.EngineIndex = cmbEngine.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' The destination languages are refreshed first, then the source index is stored once Load has
    ''' finished.
    ''' </summary>
    Private Sub cmbSrc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSrc.SelectedIndexChanged
        clsTrans.UpdateCmbDest()
        If bInited Then
            clsPref.SrcIndex = cmbSrc.SelectedIndex
        End If
    End Sub

    Private Sub cmbDest_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDest.SelectedIndexChanged
        If bInited Then
            clsPref.DestIndex = cmbDest.SelectedIndex
        End If
    End Sub

#End Region

#Region " 글꼴옵션 "

    ''' <summary>
    ''' Flips the stored style between Regular and Bold, with the plain or pressed image; any stored
    ''' value other than Regular is treated as on and goes back to Regular. FontChange then applies
    ''' the new value from clsPref.
    ''' </summary>
    Private Sub picBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBold.Click

        If clsPref.FontBold = FontStyle.Regular Then
            'QVGA(240 X 320) 32Bit 색상 : DPI:96, W:96, H:96
            If Me.AutoScaleDimensions.Width < 192 Then
                picBold.Image = My.Resources.bold_p
            Else
                picBold.Image = My.Resources.boldL_p
            End If
            clsPref.FontBold = FontStyle.Bold
        Else
            If Me.AutoScaleDimensions.Width < 192 Then
                picBold.Image = My.Resources.bold
            Else
                picBold.Image = My.Resources.boldL
            End If
            clsPref.FontBold = FontStyle.Regular
        End If
        FontChange()

    End Sub

    Private Sub picCase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCase.Click
        TogleCaseSensetive()
    End Sub

    Private Sub picWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picWord.Click
        TogleMatchWord()
    End Sub

    ' Prev, Next
    Private Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBold.Click, picWord.Click, picCase.Click, picPrev.Click, picNext.Click, picReplace.Click, picReplaceAll.Click
        ' This handler receives clicks from all seven pictures, and only four names select a
        ' branch; bold, case and word clicks fall through without action here.
        Dim objTarget As PictureBox = CType(sender, PictureBox)
        Dim bFound As Boolean
        Dim nCount As Integer = 0

        Select Case objTarget.Name
            Case picPrev.Name
                TextSearch(tbSrc, tbSearch.Text, False, clsPref.CaseSensetive, clsPref.MatchWord)
            Case picNext.Name
                TextSearch(tbSrc, tbSearch.Text, True, clsPref.CaseSensetive, clsPref.MatchWord)
            Case picReplace.Name
                If tbSearch.Text = "" Then Exit Sub
                ' An empty term, or no match, leaves the text untouched.
                If Not TextSearch(tbSrc, tbSearch.Text, True, clsPref.CaseSensetive, clsPref.MatchWord) Then Exit Sub
                ' The match TextSearch selected is replaced. Writing SelectedText leaves the caret
                ' after the inserted text, so stepping back by its length reselects it: a
                ' replacement "dog" inserted at 10 leaves the caret at 13, and the selection
                ' becomes 10 to 13.
                tbSrc.SelectedText = tbReplace.Text
                tbSrc.SelectionStart -= tbReplace.Text.Length
                tbSrc.SelectionLength = tbReplace.Text.Length
                tbSrc.ScrollToCaret()
            ' Starts at the top and replaces until no match is left. Each search starts where the
            ' last replacement left the caret, after the inserted text, so a replacement that
            ' contains the term is not searched again. Passing True for bReplaceAll skips
            ' scrolling on every hit.
            Case picReplaceAll.Name
                If tbSearch.Text = "" Then Exit Sub
                bFound = True
                tbSrc.SelectionStart = 0
                While bFound = True
                    bFound = TextSearch(tbSrc, tbSearch.Text, True, clsPref.CaseSensetive, clsPref.MatchWord, True)
                    If bFound Then
                        tbSrc.SelectedText = tbReplace.Text
                        nCount += 1
                    End If
                End While
                MsgBox(nCount & " 개 바꾸기 성공")
        End Select


    End Sub

    ''' <summary>
    ''' Shows the pressed image while the button is held; names are compared in lower case. Bold,
    ''' case and word are not changed here because their images show their on/off state.
    ''' </summary>
    Private Sub Multi_PictureBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBold.MouseDown, picNext.MouseDown, picPrev.MouseDown, picWord.MouseDown, picCase.MouseDown, picReplace.MouseDown, picReplaceAll.MouseDown
        Dim objTarget As PictureBox = CType(sender, PictureBox)
        Select Case objTarget.Name.ToLower
            Case "picPrev".ToLower
                If Me.AutoScaleDimensions.Width < 192 Then
                    objTarget.Image = My.Resources.prev_p
                Else
                    objTarget.Image = My.Resources.prevL_p
                End If
            Case "picNext".ToLower
                If Me.AutoScaleDimensions.Width < 192 Then
                    objTarget.Image = My.Resources.next_p
                Else
                    objTarget.Image = My.Resources.nextL_p
                End If
            Case "picReplace".ToLower
                If Me.AutoScaleDimensions.Width < 192 Then
                    objTarget.Image = My.Resources.replace_p
                Else
                    objTarget.Image = My.Resources.replaceL_p
                End If
            Case "picReplaceAll".ToLower
                If Me.AutoScaleDimensions.Width < 192 Then
                    objTarget.Image = My.Resources.replaceall_p
                Else
                    objTarget.Image = My.Resources.replaceallL_p
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Restores the plain images of the four action buttons on release. picBold has an empty
    ''' branch, and picCase and picWord have none, so their state images set by the click handlers
    ''' stay.
    ''' </summary>
    Private Sub Multi_PictureBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBold.MouseUp, picNext.MouseUp, picPrev.MouseUp, picWord.MouseUp, picCase.MouseUp, picReplace.MouseUp, picReplaceAll.MouseUp
        Try
            Dim objTarget As PictureBox = CType(sender, PictureBox)
            Select Case objTarget.Name.ToLower
                Case "picBold".ToLower
                Case "picPrev".ToLower
                    If Me.AutoScaleDimensions.Width < 192 Then
                        objTarget.Image = My.Resources.prev
                    Else
                        objTarget.Image = My.Resources.prevL
                    End If
                Case "picNext".ToLower
                    If Me.AutoScaleDimensions.Width < 192 Then
                        objTarget.Image = My.Resources._next
                    Else
                        objTarget.Image = My.Resources.nextL
                    End If
                Case "picReplace".ToLower
                    If Me.AutoScaleDimensions.Width < 192 Then
                        objTarget.Image = My.Resources.replace
                    Else
                        objTarget.Image = My.Resources.replaceL
                    End If
                Case "picReplaceAll".ToLower
                    If Me.AutoScaleDimensions.Width < 192 Then
                        objTarget.Image = My.Resources.replaceall
                    Else
                        objTarget.Image = My.Resources.replaceallL
                    End If
            End Select
        Catch ex As Exception
            MsgBox(" 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Errors from the toggle are shown in a message box, not raised.
    ''' </summary>
    Private Sub mnuToolDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolDest.Click
        Try
            mnuToolDest.Checked = clsControl.TogleDest()
        Catch ex As Exception
            MsgBox("mnuToolDest_Click 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub cmbFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFont.SelectedIndexChanged
        Try
            FontChange()
        Catch ex As Exception
            MsgBox("cmbFont_SelectedIndexChanged 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a font from the font combo text, the size combo text and the stored style, applies it
    ''' to both panes, and saves all three to preferences. A non-numeric size such as "abc" puts the
    ''' stored size back and changes nothing else.
    ''' </summary>
    Private Sub FontChange()
        Dim ffFont As System.Drawing.Font
        Dim strFontName = cmbFont.Text
        ' The style is kept as the integer value of FontStyle and cast back when the Font is
        ' built.
        Dim bFontBold As Integer = clsPref.FontBold
        Try
            If Not IsNumeric(cmbFontSize.Text) Then
                cmbFontSize.Text = clsPref.FontSize
                Exit Sub
            End If
            Dim lngFontSize As Single = CSng(cmbFontSize.Text)
            ffFont = New Font(strFontName, lngFontSize, CType(bFontBold, FontStyle))
            tbSrc.Font = ffFont
            tbDest.Font = ffFont
            clsPref.FontName = strFontName
            clsPref.FontSize = lngFontSize
            clsPref.FontBold = bFontBold

        Catch ex1 As Exception When cmbFont.Text = "" Or cmbFontSize.Text = ""
        Catch ex As Exception
            MsgBox("frmMain.FontChange 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lets a typed size take effect when Enter is pressed.
    ''' </summary>
    Private Sub cmbFontSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbFontSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            FontChange()
        End If
    End Sub

    Private Sub cmbFontSize_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFontSize.SelectedValueChanged
        FontChange()
    End Sub

    ''' <summary>
    ''' Flips the stored case-sensitivity flag and shows the image for the new value: the pressed
    ''' image when it becomes True and the plain image when it becomes False. TextSearch receives
    ''' the flag from clsPref on each search.
    ''' </summary>
    Private Sub TogleCaseSensetive()
        Try
            Dim bCase As Boolean = clsPref.CaseSensetive
            If bCase = True Then
                If Me.AutoScaleDimensions.Width < 192 Then
                    picCase.Image = My.Resources._case
                Else
                    picCase.Image = My.Resources.caseL
                End If
            Else
                If Me.AutoScaleDimensions.Width < 192 Then
                    picCase.Image = My.Resources.case_p
                Else
                    picCase.Image = My.Resources.caseL_p
                End If
            End If
            clsPref.CaseSensetive = Not bCase
        Catch ex As Exception
            MsgBox("TogleCaseSensetive 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as TogleCaseSensetive, for the whole-word flag and picWord.
    ''' </summary>
    Private Sub TogleMatchWord()
        Try
            Dim bMatchWord As Boolean = clsPref.MatchWord
            If bMatchWord = True Then
                If Me.AutoScaleDimensions.Width < 192 Then
                    picWord.Image = My.Resources.word
                Else
                    picWord.Image = My.Resources.wordL
                End If
            Else
                If Me.AutoScaleDimensions.Width < 192 Then
                    picWord.Image = My.Resources.word_p
                Else
                    picWord.Image = My.Resources.wordL_p
                End If
            End If
            clsPref.MatchWord = Not bMatchWord
        Catch ex As Exception
            MsgBox("TogleMatchWord 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

#End Region

#Region " 파일 추가/제거 "

    ''' <summary>
    ''' Hands the clicked menu item to clsData.FileActivate.
    ''' </summary>
    Public Sub mnuFileList_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnuTarget As MenuItem = CType(sender, MenuItem)
        clsData.FileActivate(mnuTarget)
    End Sub

    ''' <summary>
    ''' Nothing is written when the Changed flag is clear and the text matches the stored data. A
    ''' document that has never been saved goes through Save As, so it gets a path and an encoding.
    ''' </summary>
    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click
        If clsData.SelectedItem.Changed Or Not tbSrc.Text = clsData.SelectedItem.Data Then
            If clsData.SelectedItem.IsNoname Then
                mnuFileSaveas_Click(Me, New System.EventArgs)
            Else
                clsData.Item(clsData.SelectedIndex()).SaveFile(tbSrc.Text, "Default", Nothing, False)
            End If
        End If
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        FileClose()
    End Sub

    Private Sub mnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click
        NewFile()
    End Sub

    ''' <summary>
    ''' Works like Quit but keeps the program running: FileClose(True) adds no blank document, so
    ''' one is created here once every document has closed.
    ''' </summary>
    Private Sub mnuCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseAll.Click
        Try
            While clsData.Count > 0
                If Not FileClose(True) Then
                    Exit Sub
                End If
            End While
            NewFile()
        Catch ex As Exception
            MsgBox("mnuCloseAll_Click 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels the save prompt or its save, and mnuQuit and
    ''' mnuCloseAll stop their loops on False. Passing bCloseAll True skips adding a blank document
    ''' when the last one closes, which is what lets their While Count &gt; 0 loops end.
    ''' </summary>
    Private Function FileClose(Optional ByVal bCloseAll As Boolean = False) As Boolean
        Dim dbcMsg As Integer
        Dim sTxt As String = tbSrc.Text

        Dim isChanged As Boolean = clsData.SelectedItem.Changed
        '----------------------------------------------------------------------
        '               앞글자 공백문자 = 0 때문에 isSame가 거짓으로 됨.
        '----------------------------------------------------------------------


        If isChanged Or Not sTxt.Trim(vbNullChar) = clsData.SelectedItem.Data.Trim(vbNullChar) Then
            ' The question is asked when the document is flagged as changed, or when the text
            ' differs from the stored data after NUL characters are trimmed from both ends.
            dbcMsg = MsgBox("파일이 변경되었습니다. 저장하시겠습니까?", vbYesNoCancel, "저장 확인")
            If dbcMsg = vbYes Then
                mnuFileSave_Click(Me, New System.EventArgs)
                ' A Save As that was cancelled or failed leaves the document unsaved and open.
                If clsData.SelectedItem.Changed Or Not tbSrc.Text = clsData.SelectedItem.Data Then Return False
            ElseIf dbcMsg = vbCancel Then
                Return False
            End If
        End If
        ' Reached for a saved Yes and for No.
        clsData.Remove(clsData.SelectedIndex)
        ' After a single close, emptying the list adds a blank document and clears the pane, so
        ' the editor is never left without a document.
        If bCloseAll = False Then
            Select Case clsData.Count
                Case 0
                    clsData.Addnew()
                    tbSrc.Text = ""
            End Select
        End If
        Return True
    End Function

    ''' <summary>
    ''' Adds a blank document, shows the preferred encoding for it, and clears the pane.
    ''' </summary>
    Private Sub NewFile()
        Try
            clsData.Addnew()
            cmbEncoding.SelectedIndex = frmOpen.GetEncodingIndex(clsPref.EncodingValue)
            tbSrc.Text = ""
        Catch ex As Exception
            MsgBox("NewFile 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub InputPanel1_EnabledChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputPanel1.EnabledChanged
        clsControl.TogleSIP()
    End Sub

#End Region

#Region " 기타 다이어로그 및 이벤트 "

    ''' <summary>
    ''' frmOpen serves as both the open and the save dialog and its title is set on each use. The
    ''' layout is redone after the modal dialog closes, and the returned path comes from
    ''' frmOpen.Path.
    ''' </summary>
    Private Function ShowOpenDialog(Optional ByVal sPath As String = "") As String

        frmOpen.Text = "파일열기"
        If sPath <> "" Then
            frmOpen.CurrentDir = sPath
        End If
        frmOpen.ShowDialog()
        clsControl.Resize()
        Return frmOpen.Path()

    End Function

    Private Function ShowSaveAsDialog(Optional ByVal sPath As String = "") As String

        frmOpen.Text = "파일저장"
        ' The dialog opens preset with the selected document's encoding and name.
        frmOpen.Encoding = clsData.SelectedItem.Encoding()
        frmOpen.FileName = clsData.SelectedItem.Name
        If sPath <> "" Then
            frmOpen.CurrentDir = sPath
        End If
        frmOpen.ShowDialog()
        clsControl.Resize()
        Return frmOpen.Path

    End Function

    Private Sub mnuToolEncoding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolEncoding.Click
        mnuToolEncoding.Checked = clsControl.TogleEncoding()
    End Sub

#End Region

#Region " 인코딩 옵션 "

    ''' <summary>
    ''' Reinterprets the document in the encoding chosen in cmbTarget. The text is turned back into
    ''' the bytes it would have in its current encoding, and those bytes are decoded with the new
    ''' one, as if the file had been read that way from the start.
    ''' </summary>
    Private Sub EncodingChange(ByRef cmbTarget As ComboBox)
        Dim eUnicode As System.Text.Encoding = System.Text.Encoding.Unicode
        Dim bytData() As Byte = eUnicode.GetBytes(tbSrc.Text())
        Try
            Dim eFrom As System.Text.Encoding
            Dim eTo As System.Text.Encoding
            eFrom = clsData.SelectedItem.Encoding
            eTo = frmOpen.GetEncodingObj(cmbTarget.SelectedIndex)

            ' With empty text, only the combo is set; the document's stored encoding is left as it
            ' was.
            If Not tbSrc.Text = "" Then
                Dim bytInter() As Byte = System.Text.Encoding.Convert(eUnicode, eFrom, bytData)
                Dim bytResult() As Byte = System.Text.Encoding.Convert(eTo, eUnicode, bytInter)
                ' The stored encoding and data change together, and the pane is refreshed from the
                ' stored data.
                clsData.SelectedItem.Encoding() = eTo
                clsData.SelectedItem.Data() = eUnicode.GetString(bytResult, 0, UBound(bytResult) + 1)
                tbSrc.Text = clsData.SelectedItem.Data()
            End If

            cmbEncoding.SelectedIndex = frmOpen.GetEncodingIndex(eTo)
        Catch ex As Exception
            MsgBox("EncodingChange 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub btnEncApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEncApply.Click
        EncodingChange(cmbEncoding)
    End Sub

    Private Sub btnEncClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEncClose.Click
        ' Hides the encoding bar through the same toggle as the menu item, keeping the menu check
        ' in step.
        mnuToolEncoding.Checked = clsControl.TogleEncoding()
    End Sub

#End Region

#Region " 찾기/바꾸기 "

    ''' <summary>
    ''' Selects the next or previous occurrence of sText in tbTarget, starting from the current
    ''' caret, and returns True when one is found. An empty term returns False without searching. A
    ''' case-sensitive search uses CurrentCulture and any other search uses
    ''' CurrentCultureIgnoreCase. With bMatchWord set, only matches that stand as whole words count.
    ''' </summary>
    Private Function TextSearch(ByRef tbTarget As TextBox, ByVal sText As String, ByVal bForward As Boolean, ByVal bCaseSensetive As Boolean, ByVal bMatchWord As Boolean, Optional ByVal bReplaceAll As Boolean = False) As Boolean
        Dim nFoundPos As Integer = 0, nStartPos As Integer
        Dim strText As String = tbTarget.Text
        Dim sCompareMethod As StringComparison

        nStartPos = tbTarget.SelectionStart
        nFoundPos = 0
        If bCaseSensetive Then
            sCompareMethod = StringComparison.CurrentCulture
        Else
            sCompareMethod = StringComparison.CurrentCultureIgnoreCase
        End If

        If sText = "" Then
            Exit Function
        End If

        ' When the selection already holds the term, the start skips past it going forward, or
        ' steps back one character before it going backward, so repeated Next or Prev moves to
        ' another match.
        ' This test ignores case even in case-sensitive mode.
        If bForward = True Then
            ' 다음
            If sText.ToLower = tbTarget.SelectedText.ToLower Then
                nStartPos += sText.Length
            End If
            If bMatchWord Then
                nFoundPos = MatchWordForwardSearch(strText, sText, nStartPos, sCompareMethod)
            Else
                nFoundPos = strText.IndexOf(sText, nStartPos, sCompareMethod)
            End If
        Else
            ' 이전
            If sText.ToLower = tbTarget.SelectedText.ToLower Then
                nStartPos -= 1
            End If
            If bMatchWord Then
                nFoundPos = MatchWordBackwardSearch(strText, sText, nStartPos, sCompareMethod)
            Else
                ' LastIndexOf from nStartPos only finds matches that end at or before nStartPos.
                ' Example: in "ab ab" with the second "ab" (index 3) selected, nStartPos becomes 2
                ' and the match at 0 is found. Before the first character there is nothing to find.
                nFoundPos = If(nStartPos < 0, -1, strText.LastIndexOf(sText, nStartPos, sCompareMethod))
            End If
        End If

        ' Focus comes first so the new selection is visible; bReplaceAll suppresses scrolling for
        ' each of its many hits.
        If Not nFoundPos = -1 Then
            tbTarget.Focus()
            tbTarget.SelectionStart = nFoundPos
            tbTarget.SelectionLength = sText.Length
            If bReplaceAll = False Then
                tbTarget.ScrollToCaret()
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A one-character string counts as a word boundary only if it is listed here. Anything else,
    ''' including letters, digits and tabs, counts as part of a word.
    ''' </summary>
    Private Function IsSpecialChar(ByVal sInput As String) As Boolean
        Select Case sInput
            Case " ", "+", "-", "*", "/", "|", "&", "^", "!", "@", "#", "$", "%", "_", "(", ")", "[", "]", "{", "}", "<", ">", ",", ".", """", "'", "`", "~", "=", "\", "?", ":", ";", vbNewLine, vbCr, vbLf
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Searches from nStartPos to the end, returning the first match whose neighbours on both sides
    ''' are boundaries or the ends of the text. A rejected match resumes the search one character
    ''' after its start. For example, "cat" in "cat catalog cat" from 1 rejects 4 ("catalog",
    ''' followed by "a") and returns 12, preceded by a space.
    ''' </summary>
    Private Function MatchWordForwardSearch(ByVal sSource As String, ByVal sText As String, ByVal nStartPos As Integer, ByVal objCompare As StringComparison) As Integer
        Dim nPos As Integer = nStartPos, nFindPos As Integer = 0, nEndpos As Integer = sSource.Length, nLength As Integer = 0

        Do While nPos <= nEndpos AndAlso nFindPos > -1
            nLength = nEndpos - nPos
            nFindPos = sSource.IndexOf(sText, nPos, nLength, objCompare)
            If nFindPos = -1 Then   ' 찾기 실패
                Return -1
            End If
            If nFindPos = 0 And sSource.Length = sText.Length Then   ' 찾으려는 문자열이 전체일 때
                Return nFindPos
            ElseIf nFindPos = 0 Then   ' 찾으려는 문자열이 맨 앞에 있을 때
                If IsSpecialChar(sSource.Substring(sText.Length, 1)) Then
                    Return nFindPos
                End If
            ElseIf nFindPos = sSource.Length - sText.Length Then   ' 찾으려는 문자열이 맨 뒤에 있을 때
                If IsSpecialChar(sSource.Substring(nFindPos - 1, 1)) Then
                    Return nFindPos
                End If
            Else    ' 찾으려는 문자열이 중간에 있을 때
                If IsSpecialChar(sSource.Substring(nFindPos + sText.Length, 1)) And IsSpecialChar(sSource.Substring(nFindPos - 1, 1)) Then
                    Return nFindPos
                End If
            End If
            nPos = nFindPos + 1
        Loop
    End Function

    ''' <summary>
    ''' Searches backward within 0 to nPos, so each match found must end at or before nPos, and a
    ''' rejected match moves nPos to just before its start. For example, "cat" in "cat catalog" from
    ''' 10 rejects 4 and then returns 0, which is followed by a space. A starting nPos of -1 skips
    ''' the loop and returns -1.
    ''' </summary>
    Private Function MatchWordBackwardSearch(ByVal sSource As String, ByVal sText As String, ByVal nStartPos As Integer, ByVal objCompare As StringComparison) As Integer
        Dim nPos As Integer = nStartPos, nEndpos As Integer = 0, nFindPos As Integer = 0, nLength As Integer = 0

        While nPos > -1 And nFindPos > -1
            nLength = nPos - nEndpos + 1
            nFindPos = sSource.LastIndexOf(sText, nPos, nLength, objCompare)
            If nFindPos = -1 Then   ' 찾기 실패
                Return -1
            End If
            If nFindPos = 0 And sSource.Length = sText.Length Then   ' 찾으려는 문자열이 전체일 때
                Return nFindPos
            ElseIf nFindPos = 0 Then   ' 찾으려는 문자열이 맨 앞에 있을 때
                If IsSpecialChar(sSource.Substring(sText.Length, 1)) Then
                    Return nFindPos
                End If
            ElseIf nFindPos = sSource.Length - sText.Length Then   ' 찾으려는 문자열이 맨 뒤에 있을 때
                If IsSpecialChar(sSource.Substring(nFindPos - 1, 1)) Then
                    Return nFindPos
                End If
            Else    ' 찾으려는 문자열이 중간에 있을 때
                If IsSpecialChar(sSource.Substring(nFindPos + sText.Length, 1)) And IsSpecialChar(sSource.Substring(nFindPos - 1, 1)) Then
                    Return nFindPos
                End If
            End If
            nPos = nFindPos - 1
        End While
        ' A match at the start that is no whole word leaves the loop with nothing found.
        Return -1
    End Function

#End Region

#Region " 툴바 및 팝업 "

    ''' <summary>
    ''' Translates the selection, or the whole source text when nothing is selected, with the
    ''' engine and languages of the translation bar. The request runs on a worker thread and the
    ''' result is written into tbDest.
    ''' </summary>
    Private Sub mnuTranslate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTranslate.Click
        Dim sText As String = tbSrc.SelectedText
        If sText = "" Then sText = tbSrc.Text
        ' Longer text is cut to the first TransLimit characters after a message.
        If sText.Length > clsPref.TransLimit Then
            MsgBox("한번에 " & clsPref.TransLimit & " 문자까지 번역할 수 있습니다. 앞의 " & clsPref.TransLimit & " 문자만 번역합니다.")
            sText = sText.Substring(0, clsPref.TransLimit)
        End If
        ' The result pane is shown so the translation can be seen.
        If Not pnlDest.Enabled Then mnuToolDest_Click(Me, New System.EventArgs)

        ' The thread is started on a parameterless method, so every request field is set on
        ' clsTrans before Start. As a background thread, it doesn't keep the process alive after
        ' the form exits.
        clsTrans.textboxTarget = tbDest
        clsTrans.sSrcText = sText
        clsTrans.sSrcEngine = cmbEngine.Text
        clsTrans.sSrcLanguage = cmbSrc.Text
        clsTrans.sDestLanguage = cmbDest.Text
        Dim thTrans As New System.Threading.Thread(AddressOf clsTrans.WebTransThread)
        thTrans.IsBackground = True
        thTrans.Start()
    End Sub

    ''' <summary>
    ''' Appends a line of the short current time, a tab and the message to the result pane, keeping
    ''' what was there.
    ''' </summary>
    Public Sub UpdateTextMethod(ByVal strMessage As String)
        tbDest.Text &= vbNewLine & Now.ToShortTimeString & vbTab & strMessage
    End Sub

    ''' <summary>
    ''' Buttons are identified by position: 1 New, 2 Open, 3 Save, 5 Translate, and 7, 8 and 9 cut,
    ''' copy and paste on the last focused text box. Other indexes do nothing. Paste happens only
    ''' when the clipboard holds text.
    ''' </summary>
    Private Sub toolMain_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolMain.ButtonClick
        Dim iResult As IDataObject
        Select Case toolMain.Buttons.IndexOf(e.Button)
            Case 1
                mnuFileNew_Click(Me, New System.EventArgs)
            Case 2
                mnuFileOpen_Click(Me, New System.EventArgs)
            Case 3
                mnuFileSave_Click(Me, New System.EventArgs)
            Case 5
                mnuTranslate_Click(Me, New System.EventArgs)
            Case 7
                Clipboard.SetDataObject(tbLastFocused.SelectedText)
                tbLastFocused.SelectedText = ""
            Case 8
                Clipboard.SetDataObject(tbLastFocused.SelectedText)
            Case 9
                iResult = Clipboard.GetDataObject
                If iResult IsNot Nothing AndAlso iResult.GetDataPresent(DataFormats.Text) Then
                    tbLastFocused.SelectedText = iResult.GetData(DataFormats.Text)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Items are told apart by their caption text, and the target is whichever text box opened the
    ''' popup. Translate ignores that target and always uses tbSrc.
    ''' </summary>
    Private Sub MultiPopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupCopy.Click, mnuPopupCut.Click, mnuPopupPaste.Click, mnuPopupSelectAll.Click, mnuPopupTrans.Click, mnuPopupUndo.Click
        Dim objSender As MenuItem = CType(sender, MenuItem)
        Dim tbTarget As TextBox = CType(mnuPopup.SourceControl, TextBox)
        Dim iResult As IDataObject
        Select Case objSender.Text
            Case mnuPopupTrans.Text
                mnuTranslate_Click(Me, New System.EventArgs)
            Case mnuPopupUndo.Text
                tbTarget.Undo()
            Case mnuPopupSelectAll.Text
                tbTarget.SelectAll()
            Case mnuPopupCut.Text
                Clipboard.SetDataObject(tbTarget.SelectedText)
                tbTarget.SelectedText = ""
            Case mnuPopupCopy.Text
                Clipboard.SetDataObject(tbTarget.SelectedText)
            Case mnuPopupPaste.Text
                iResult = Clipboard.GetDataObject
                If iResult IsNot Nothing AndAlso iResult.GetDataPresent(DataFormats.Text) Then
                    tbTarget.SelectedText = iResult.GetData(DataFormats.Text)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Names are matched against the four text boxes so toolbar clipboard buttons follow the box
    ''' the user was last in.
    ''' </summary>
    Private Sub MultiTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSrc.GotFocus, tbDest.GotFocus, tbSearch.GotFocus, tbReplace.GotFocus
        Dim objTarget As TextBox = CType(sender, TextBox)
        Select Case objTarget.Name
            Case tbSrc.Name
                tbLastFocused = tbSrc
            Case tbDest.Name
                tbLastFocused = tbDest
            Case tbSearch.Name
                tbLastFocused = tbSearch
            Case tbReplace.Name
                tbLastFocused = tbReplace
        End Select
    End Sub

#End Region

    Private Sub mnuOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        ' Both dialogs are modal, and focus is returned to the editor when they close.
        frmOptions.ShowDialog()
        Me.Activate()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        frmAbout.ShowDialog()
        Me.Activate()

    End Sub
End Class
