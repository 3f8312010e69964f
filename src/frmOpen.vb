' Provides a file-open dialog that browses folders, lets the user pick a file name and a text
' encoding, and hands back a full path and an Encoding through its properties. Load fills the
' encoding combo from two parallel arrays, selects the entry matching the current Encoding, and
' lists CurrentDir. Each navigation step rewrites CurrentDir, keeping it "\" or ending in "\",
' then relists the folder. OK or an ordinary close builds Path from CurrentDir and FileName and
' reads the encoding from the combo. Cancel empties Path and sets a flag so the Closed handler
' skips that step.
#Region "Import"
Imports System.IO
Imports System.Reflection
Imports System.Text

#End Region

Public Class frmOpen
#Region "Global Variables"
#Region "Property Variables"
    Dim sFileName As String
    ''' <summary>
    ''' Starts from frmMain.clsPref.EncodingValue when the form is constructed; a caller may
    ''' overwrite it through the Encoding property before showing the form.
    ''' </summary>
    Dim objEncoding As Encoding = frmMain.clsPref.EncodingValue
    ''' <summary>
    ''' Root is the single string "\"; every other value built by navigation ends in "\" so that
    ''' names can be appended directly.
    ''' </summary>
    Dim sCurDir As String
    ''' <summary>
    ''' Result read by the caller after closing; only btnOK_Click and Process_Cancel assign it.
    ''' </summary>
    Dim sPath As String
    ''' <summary>
    ''' Set only by Process_Cancel; it tells frmOpen_Closed not to run the OK logic on close.
    ''' </summary>
    Dim bCancel As Boolean
#End Region

#Region "Encoding 목록"
    ''' <summary>
    ''' Display names for the encoding combo, parallel to nEncodingValue: the name at index i pairs
    ''' with the code page at index i, so both arrays must keep the same order and length.
    ''' </summary>
    Public sEncodingName() As String = {"유니코드(Little endian)(기본)*", _
                                        "유니코드(Big endian)", "유니코드(UTF-7)", _
                                        "유니코드(UTF-8)", "한국어(기본)*", _
                                        "한국어 확장(IBM EBCDIC)", _
                                        "한국어(완성)", "한국어(조합)", _
                                        "한국어(EUC)", _
                                        "한국어(ISO)", _
                                        "한국어(Mac)", "일본어(Shift-JIS)(기본)*", _
                                        "일본어 가타카나(IBM EBCDIC)", _
                                        "일본어(EUC)", "일본어(JIS 0208-1990 및 0212-1990)", _
                                        "일본어(JIS)", "일본어(JIS-Allow 1 byte Kana - SO/SI)", _
                                        "일본어(JIS-Allow 1 byte Kana)", "일본어(Mac)", _
                                        "구자라트어(ISCII)", "국제(IBM EBCDIC)", "국제-유럽(IBM EBCDIC)", _
                                        "그리스어(DOS)", "그리스어(IBM EBCDIC)", _
                                        "그리스어(ISO)", "그리스어(Mac)", _
                                        "그리스어(Windows)", _
                                        "노르웨이어(IA5)", "다국 라틴 문자 I(OEM)", _
                                        "다국 라틴 문자-2(IBM EBCDIC)", "대만(IIBM5550)", "대만(TCA)", _
                                        "대만(TeleText)", "대만(Wang)", "데바나가리어(ISCII)", "덴마크-노르웨이(IBM EBCDIC)", _
                                        "덴마크-노르웨이-유럽(IBM EBCDIC)", "독일(IBM EBCDIC)", "독일어(IA5)", "독일-유럽(IBM EBCDIC)", _
                                        "라틴어 3(ISO)", "라틴어 9(ISO)", "라틴어-1(IBM)", "라틴어-1(IBM)", _
                                        "루마니아어(Mac)", "말라얄람어(ISCII)", "미국(ASCII)", "미국(OEM)", _
                                        "미국-캐나다(IBM EBCDIC)", "미국-캐나다-유럽(IBM EBCDIC)", _
                                        "발트어(DOS)", "발트어(ISO)", "발트어(Windows)", _
                                        "베트남어(Windows)", "벵골어(ISCII)", "북유럽어(DOS)", "서유럽어(DOS)", _
                                        "서유럽어(IA5)", "서유럽어(ISO)", "서유럽어(Mac)", "서유럽어(Windows)", _
                                        "스웨덴어(IA5)", "스페인(IBM EBCDIC)", "스페인-유럽(IBM EBCDIC)", _
                                        "아랍어(864)", "아랍어(ASMO 708)", "아랍어(DOS)", "아랍어(IBM EBCDIC)", _
                                        "아랍어(ISO)", "아랍어(Mac)", "아랍어(Windows)", "아샘어(ISCII)", _
                                        "아이슬란드어(DOS)", "아이슬란드어(IBM EBCDIC)", _
                                        "아이슬란드어(Mac)", "아이슬란드어-유럽(IBM EBCDIC)", _
                                        "에스토니아어(ISO)", "영국(IBM EBCDIC)", "영국-유럽(IBM EBCDIC)", _
                                        "오리야어(ISCII)", "우크라이나어(Mac)", "유로파", _
                                        "이탈리아(IBM EBCDIC)", "이탈리아-유럽(IBM EBCDIC)", _
                                        "중국어 간체(EUC)", "중국어 간체(GB18030)", _
                                        "중국어 간체(GB2312)", "중국어 간체(GB2312-80)", _
                                        "중국어 간체(HZ)", "중국어 간체(ISO-2022)", "중국어 간체(Mac)", _
                                        "중국어 번체(Big5)", "중국어 번체(CNS)", _
                                        "중국어 번체(Eten)", "중국어 번체(Mac)", "중앙 유럽어(DOS)", _
                                        "중앙 유럽어(ISO)", "중앙 유럽어(Mac)", "중앙 유럽어(Windows)", _
                                        "카나다어(ISCII)", "크로아티아어(Mac)", "키릴 자모 러시아어(IBM EBCDIC)", _
                                        "키릴 자모 세르비아어-불가리아어(IBM EBCDIC)", _
                                        "키릴 자모(DOS)", "키릴 자모(ISO)", "키릴 자모(KOI8-R)", _
                                        "키릴 자모(KOI8-U)", "키릴 자모(Mac)", "키릴 자모(OEM)", "키릴 자모(Windows)", _
                                        "타밀어(ISCII)", "태국어(IBM EBCDIC)", "태국어(Mac)", "태국어(Windows)", _
                                        "터키어 라틴 문자-5(IBM EBCDIC)", "터키어(DOS)", "터키어(IBM EBCDIC)", _
                                        "터키어(ISO)", "터키어(Mac)", "터키어(Windows)", "텔루구어(ISCII)", "펀잡어(ISCII)", _
                                        "포르투갈어(DOS)", "프랑스(IBM EBCDIC)", "프랑스어(캐나다)(DOS)", _
                                        "프랑스-유럽(IBM EBCDIC)", "핀란드-스웨덴(IBM EBCDIC)", _
                                        "핀란드-스웨덴-유럽(IBM EBCDIC)", "현대 그리스어(DOS)", _
                                        "현대 그리스어(IBM EBCDIC)", "히브리어(DOS)", "히브리어(IBM EBCDIC)", _
                                        "히브리어(ISO-Logical)", "히브리어(ISO-Visual)", "히브리어(Mac)", "히브리어(Windows)"}
    ''' <summary>
    ''' Code pages passed to Encoding.GetEncoding, looked up by the combo's SelectedIndex; index 0
    ''' (1200) is also what both GetEncodingIndex overloads fall back to.
    ''' </summary>
    Public nEncodingValue() As Integer = {1200, 1201, 65000, 65001, 949, 20833, 20949, 1361, _
                                          51949, 50225, 10003, 932, 20290, 51932, 20932, 50220, _
                                          50222, 50221, 10001, 57010, 500, 1148, 737, 20423, 28597, _
                                          10006, 1253, 20108, 858, 870, 20003, 20001, 20004, 20005, _
                                          57002, 20277, 1142, 20273, 20106, 1141, 28593, 28605, _
                                          1047, 20924, 10010, 57009, 20127, 437, 37, 1140, 775, _
                                          28594, 1257, 1258, 57003, 865, 850, 20105, 28591, _
                                          10000, 1252, 20107, 20284, 1145, 864, 708, 720, 20420, _
                                          28596, 10004, 1256, 57006, 861, 20871, 10079, 1149, _
                                          28603, 20285, 1146, 57007, 10017, 29001, 20280, 1144, _
                                          51936, 54936, 936, 20936, 52936, 50227, 10008, 950, 20000, _
                                          20002, 10002, 852, 28592, 10029, 1250, 57008, 10082, _
                                          20880, 21025, 866, 28595, 20866, 21866, 10007, 855, _
                                          1251, 57004, 20838, 10021, 874, 1026, 857, 20905, 28599, _
                                          10081, 1254, 57005, 57011, 860, 20297, 863, 1147, 20278, _
                                          1143, 869, 875, 862, 20424, 38598, 28598, 10005, _
                                          1255}
#End Region

#End Region
#Region "Property"
    Public Property FileName() As String
        Get
            Return sFileName
        End Get
        Set(ByVal objFileName As String)
            sFileName = objFileName
        End Set
    End Property
    Public Property Encoding() As Encoding
        Get
            Return objEncoding
        End Get
        Set(ByVal objEncode As Encoding)
            objEncoding = objEncode
        End Set
    End Property
    ''' <summary>
    ''' Holds the folder being listed; the caller may preset it, and Load turns an empty value into
    ''' "\".
    ''' </summary>
    Public Property CurrentDir() As String
        Get
            Return sCurDir
        End Get
        Set(ByVal objCurrentDir As String)
            sCurDir = objCurrentDir
        End Set
    End Property
    Public Property Path() As String
        Get
            Return sPath
        End Get
        Set(ByVal objPath As String)
            sPath = objPath
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Closing the form any way other than Cancel still commits the current file name and encoding,
    ''' because bCancel is false unless Process_Cancel ran.
    ''' </summary>
    Private Sub frmOpen_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            If Not bCancel Then
                btnOK_Click(Me, New EventArgs())
            End If

        Catch ex As Exception
            MsgBox("frmOpen_Closed 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Below a scale width of 192 the 16-pixel images are used, otherwise the 32-pixel
            ' ones; ResizeControl uses the same threshold for its margin.
            If Me.AutoScaleDimensions.Width < 192 Then
                imgIcon.ImageSize = New System.Drawing.Size(16, 16)
                ' Folder is added first and file second, so image index 0 marks a directory and 1
                ' a file; the list logic tests ImageIndex against exactly these values.
                imgIcon.Images.Add(My.Resources.folder)
                imgIcon.Images.Add(My.Resources.file)
            Else
                imgIcon.ImageSize = New System.Drawing.Size(32, 32)
                imgIcon.Images.Add(My.Resources.folderL)
                imgIcon.Images.Add(My.Resources.fileL)
            End If
            AddEncodingList(cmbEncoding)
            ' With no Encoding supplied, the preference value is used again; an encoding whose
            ' code page is not in nEncodingValue selects index 0.
            If Encoding Is Nothing Then
                cmbEncoding.SelectedIndex = GetEncodingIndex(frmMain.clsPref.EncodingValue)
            Else
                cmbEncoding.SelectedIndex = GetEncodingIndex(Encoding)
            End If
            If (Not FileName = "") Then
                tbFileName.Text = FileName
            End If
            ' An empty starting folder is treated as the root.
            If CurrentDir = "" Then
                CurrentDir = "\"
            End If
            bCancel = False
            tbCurPath.Text = CurrentDir
            fnListUpdate()

        Catch ex As Exception
            MsgBox("Form1_Load 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Refills the combo in sEncodingName order, so SelectedIndex lines up with nEncodingValue.
    ''' </summary>
    Private Sub AddEncodingList(ByRef cmbTarget As ComboBox)
        Try
            cmbTarget.Items.Clear()
            For Each str As String In sEncodingName
                cmbTarget.Items.Add(str)
            Next
        Catch ex As Exception
            MsgBox("AddEncodingList 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Lists CurrentDir as folders then files, with a ".." row first unless at the root.
    ''' </summary>
    Private Sub fnListUpdate()
        Try
            Dim sTempName As String
            sTempName = ""
            ' The root is queried as "\." rather than "\"; every other folder is passed as it is,
            ' including its trailing "\".
            If CurrentDir = "\" Then
                sTempName = "\."
            Else
                sTempName = CurrentDir
            End If
            Dim sDirs() As String = Directory.GetDirectories(sTempName)
            Dim sFiles() As String = Directory.GetFiles(sTempName)
            ListView1.Items.Clear()
            If Not CurrentDir = "\" Then
                ' ".." gets image 0 so it behaves as a folder; fnChgDir recognises it by its text.
                fnAddList(ListView1, "..", 0)
            End If
            fnAddList(ListView1, sDirs, 0)
            fnAddList(ListView1, sFiles, 1)
            ' -2 is the list view's auto-size value for a column width.
            ListView1.Columns.Item(0).Width = -2
        Catch ex As Exception
            MsgBox("fnListUpdate 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    Private Function fnGetName(ByVal sInput As String) As String
        ' The listing gives paths with the system's own separator, so the system cuts off the name.
        ' For "\Windows\a.txt" on the device and "/tmp/a.txt" here, that is "a.txt".
        Return System.IO.Path.GetFileName(sInput)
    End Function
    ''' <summary>
    ''' Adds one row; the new item is always the last one, so Count - 1 finds it to set its icon.
    ''' </summary>
    Private Sub fnAddList(ByRef objList As ListView, ByVal sInput As String, ByVal nImgIndex As Integer)
        Try
            objList.Items.Add(New ListViewItem(fnGetName(sInput)))

            objList.Items.Item(objList.Items.Count - 1).ImageIndex = nImgIndex
        Catch ex As Exception
            MsgBox("fnAddList 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' For an empty array UBound is -1, so the loop adds nothing; layout is suspended while the
    ''' rows are added.
    ''' </summary>
    Private Sub fnAddList(ByRef objList As ListView, ByVal sInput() As String, ByVal nImgIndex As Integer)
        Try
            Me.ListView1.SuspendLayout()
            Dim i As Integer
            For i = 0 To UBound(sInput)
                objList.Items.Add(New ListViewItem(fnGetName(sInput(i))))
                objList.Items.Item(objList.Items.Count - 1).ImageIndex = nImgIndex
            Next
            Me.ListView1.ResumeLayout(False)
        Catch ex As Exception
            MsgBox("fnAddList 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Acts only on folder rows (image 0); file rows are ignored.
    ''' </summary>
    Private Sub fnChgDir()
        Try
            If ListView1.FocusedItem.ImageIndex = 0 Then
                If ListView1.FocusedItem.Text = ".." Then
                    ' Moves to the parent by cutting after the previous "\". Example:
                    ' "\Windows\Fonts\" has length 15, so the search starts at 14, finds "\" at 9,
                    ' and keeps "\Windows\"; from "\Windows\" it finds 1 and keeps "\". Math.Max
                    ' keeps the start position at least 1.
                    CurrentDir = CurrentDir.Substring(0, InStrRev(CurrentDir, "\", Math.Max(Len(CurrentDir) - 1, 1)))
                Else
                    ' Appending the folder name plus "\" keeps the trailing-separator rule, e.g.
                    ' "\" and "Temp" give "\Temp\".
                    CurrentDir = CurrentDir & ListView1.FocusedItem.Text & "\"
                End If
                tbCurPath.Text = CurrentDir
                fnListUpdate()
            End If
        Catch ex As Exception
            MsgBox("fnChgDir 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Enter on a folder opens it; Enter on a file commits the selection and closes the form.
    ''' </summary>
    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        Try
            If ListView1.FocusedItem Is Nothing Then
                Exit Sub
            End If
            If e.KeyCode = Keys.Enter Then
                If ListView1.FocusedItem.ImageIndex = 0 Then
                    fnChgDir()
                Else
                    btnOK_Click(ListView1, New EventArgs())
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("ListView1_KeyDown 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Only file rows copy their name into the text box; that assignment then updates FileName
    ''' through tbFileName_TextChanged.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            If Not (ListView1.FocusedItem Is Nothing) Then
                If ListView1.FocusedItem.ImageIndex = 1 Then
                    tbFileName.Text = ListView1.FocusedItem.Text
                End If
            End If
        Catch ex As Exception
            MsgBox("ListView1_SelectedIndexChanged 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Returns the directory part of the executing assembly's CodeBase string.
    ''' </summary>
    Private Function fnGetAppPath() As String
        Return System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().GetName().CodeBase)
    End Function
    Private Sub tbFileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbFileName.TextChanged
        FileName = tbFileName.Text
    End Sub
    ''' <summary>
    ''' Clearing sPath gives the caller an empty result, and bCancel stops frmOpen_Closed from
    ''' recomputing it.
    ''' </summary>
    Private Sub Process_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click, _
    mnuMainCancel.Click
        sPath = ""
        bCancel = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Builds the result from the current state: the encoding from the combo's index and Path as
    ''' CurrentDir &amp; FileName, e.g. "\Windows\" &amp; "a.txt" gives "\Windows\a.txt"; a blank
    ''' FileName gives an empty Path.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            bCancel = False
            Encoding = GetEncodingObj(cmbEncoding.SelectedIndex)
            If FileName = "" Then
                sPath = ""
            Else
                sPath = CurrentDir & FileName
            End If
            Me.Close()
        Catch ex As Exception
            MsgBox("btnOK_Click 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Reuses the Enter-key path with a synthetic KeyEventArgs, so the popup Open item follows the
    ''' same folder-or-file rule.
    ''' </summary>
    Private Sub mnuPopupOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupOpen.Click
        ListView1_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
    End Sub
    ''' <summary>
    ''' Stretches the list panel over the height left by the control panel and gives the path box,
    ''' the name box and the encoding combo the same width: form width minus the label width minus a
    ''' margin of 17 or 34.
    ''' </summary>
    Private Sub ResizeControl()
        Try
            Dim nDivider As Integer
            If Me.AutoScaleDimensions.Width < 192 Then
                nDivider = 17
            Else
                nDivider = 34
            End If
            pnlList.Height = Me.Height - pnlControl.Height
            tbCurPath.Width = Me.Width - lbCurPath.Width - nDivider
            tbFileName.Width = tbCurPath.Width
            cmbEncoding.Width = tbCurPath.Width
        Catch ex As Exception
            MsgBox("ResizeControl 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    Private Sub frmOpen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ResizeControl()
    End Sub
    ''' <summary>
    ''' Swallowing every key press keeps the path box from being edited by typing; it changes only
    ''' through navigation.
    ''' </summary>
    Private Sub tbCurPath_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbCurPath.KeyPress
        Try
            e.Handled = True
        Catch ex As Exception
            MsgBox("tbCurPath_KeyPress 에서 오류 발생." & vbCrLf & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Returns the first index whose code page equals objEncode.CodePage; with no match the loop
    ''' ends without Return, so the function yields 0.
    ''' </summary>
    Public Function GetEncodingIndex(ByVal objEncode As Encoding) As Integer
        Dim nCounter As Integer = 0
        Dim nEncode As Integer
        For Each nEncode In nEncodingValue
            If (objEncode.CodePage = nEncode) Then
                Return nCounter
            End If
            nCounter += 1
        Next
    End Function
    ''' <summary>
    ''' Looks up an exact display name; an unknown name also yields 0.
    ''' </summary>
    Public Function GetEncodingIndex(ByVal sEncode As String) As Integer
        Dim nCounter As Integer = 0
        Dim sName As String
        For Each sName In sEncodingName
            If sEncode = sName Then
                Return nCounter
            End If
            nCounter += 1
        Next
    End Function
    ''' <summary>
    ''' nIndex must lie within nEncodingValue; it normally comes from cmbEncoding.SelectedIndex.
    ''' </summary>
    Public Function GetEncodingObj(ByVal nIndex As Integer) As Encoding
        Return System.Text.Encoding.GetEncoding(nEncodingValue(nIndex))
    End Function
    ''' <summary>
    ''' Maps name to index to code page, so an unknown name returns the encoding for index 0.
    ''' </summary>
    Public Function GetEncodingObj(ByVal sEncode As String) As Encoding
        Return System.Text.Encoding.GetEncoding(nEncodingValue(GetEncodingIndex(sEncode)))
    End Function
    ''' <summary>
    ''' Same parent-folder step as the ".." row in fnChgDir, skipped at the root.
    ''' </summary>
    Private Sub mnuMainUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMainUp.Click
        If Not CurrentDir = "\" Then
            CurrentDir = CurrentDir.Substring(0, InStrRev(CurrentDir, "\", Math.Max(Len(CurrentDir) - 1, 1)))
            tbCurPath.Text = CurrentDir
            fnListUpdate()
        End If
    End Sub
    ''' <summary>
    ''' Forwards to the main-menu Up handler so both menus move up the same way.
    ''' </summary>
    Private Sub mnuPopupUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupUp.Click
        mnuMainUp_Click(Me, New EventArgs)
    End Sub
End Class
