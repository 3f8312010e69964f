' Keeps the list of open text documents for an editor, each mirrored by one window menu item
' placed after the menu's first eight items. The editor text box holds only the selected
' document's text. Switching, adding and closing documents write that text back into the outgoing
' document and load the incoming one, while nIndex tracks which document is shown. Files holds one
' document's path, name, text, encoding and flags, and writes itself to disk with a byte-order
' mark for UTF-8 and UTF-16. Init must supply the menu before any document is added, activated or
' removed.
Option Explicit On
Option Strict Off
Imports System.IO
Partial Public Class clsFile
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Menu whose items from position 8 onward match the documents one for one, in list order.
    ''' </summary>
    Private mnuList As Menu
    ''' <summary>
    ''' Position of the document whose text is in the editor; it stays -1 until a document is first
    ''' activated.
    ''' </summary>
    Private nIndex As Integer = -1
    Private Const sNonameTitle As String = "Untitled"

    Public Sub Init(ByRef mnuTarget As Menu)
        mnuList = mnuTarget
    End Sub
    Public ReadOnly Property SelectedIndex() As Integer
        Get
            Return nIndex
        End Get
    End Property
    ''' <summary>
    ''' Yields the larger of two numbers: the count of untitled documents, and the number parsed
    ''' from the last untitled-style name in list order. Add uses it to name the next untitled
    ''' document. On an error it shows a message and yields 0.
    ''' </summary>
    Public ReadOnly Property NonameCount() As Integer
        Get
            Try
                Dim subFile As Files
                Dim nListCount As Integer
                Dim nTempCount As Integer

                For Each subFile In InnerList
                    If subFile.IsNoname Then
                        nListCount += 1
                    End If
                    ' InStr returns a position, and under Option Strict Off any nonzero position
                    ' counts as True.
                    If InStr(subFile.Name, sNonameTitle) Then
                        Dim sTitle As String
                        ' Takes the characters between the title and the last dot. For
                        ' Untitled3.txt, InStrRev gives 10, so the length is 10 - 8 - 1 = 1 and
                        ' the text is 3.
                        sTitle = subFile.Name.Substring( _
                        Len(sNonameTitle), _
                        InStrRev(subFile.Name, ".") - Len(sNonameTitle) - 1)
                        If IsNumeric(sTitle) Then
                            nTempCount = CInt(sTitle)
                        End If
                    End If
                Next
                If nListCount < nTempCount Then
                    Return nTempCount
                End If
                Return nListCount
            Catch Ex As Exception
                MsgBox("clsFile.NonameCount 에서 오류 발생." & vbCrLf & vbCrLf & Ex.Message)
            End Try
        End Get
    End Property
    Public Function Add(ByVal Value As Files) As Files
        InnerList.Add(Value)
        Return Value
    End Function
    ''' <summary>
    ''' An empty path adds a new untitled document. Otherwise the file is read and decoded with
    ''' objEncoding, its byte-order mark left out. The document gets a window menu item and becomes
    ''' the selected one.
    ''' </summary>
    Public Function Add(ByVal sPath As String, ByVal objEncoding As Text.Encoding) As Files
        Dim subFile As New Files
        Dim mnuFile As New MenuItem

        If sPath = "" Then
            ' With Untitled1.txt and Untitled2.txt open, NonameCount is 2, so this name becomes
            ' Untitled3.txt.
            subFile.Name = sNonameTitle & (NonameCount + 1) & ".txt"
            subFile.IsNoname = True
        Else
            ' Setting Path also sets Name to the text after the last backslash.
            subFile.Path = sPath
            Dim objReader As New StreamReader(sPath, objEncoding, False)
            subFile.Data = objReader.ReadToEnd
            objReader.Close()
        End If
        subFile.Encoding = objEncoding
        Add(subFile)

        mnuFile.Text = subFile.Name
        AddHandler mnuFile.Click, AddressOf frmMain.mnuFileList_Click
        mnuList.MenuItems.Add(mnuFile)
        ' Activating the new last document first writes the editor text back into the previously
        ' selected document.
        Return FileActivate(Count - 1)
    End Function
    Public Function Addnew() As Files
        Return Add("", frmMain.clsPref.EncodingValue)
    End Function
    Public Function FileActivate(ByVal mnuValue As MenuItem) As Files
        ' Documents are found by their menu text, so when two names are equal the first document
        ' wins.
        Return FileActivate(GetIndex(mnuValue.Text))
    End Function
    Public Function FileActivate(ByVal nNewIndex As Integer) As Files
        Dim subFile As Files

        subFile = InnerList.Item(nNewIndex)
        ' The editor text must be written back into the outgoing document before nIndex moves, or
        ' its edits are lost. It is only written back and marked changed when a document was
        ' selected before, the text differs and a different document is chosen.
        If nIndex > -1 AndAlso Not frmMain.tbSrc.Text = CType(InnerList.Item(nIndex), Files).Data And Not nNewIndex = nIndex Then 'Data is changing
            CType(InnerList.Item(nIndex), Files).Data = frmMain.tbSrc.Text
            CType(InnerList.Item(nIndex), Files).Changed = True
        End If
        nIndex = nNewIndex
        frmMain.tbSrc.Text = subFile.Data
        frmMain.cmbEncoding.SelectedIndex = frmOpen.GetEncodingIndex(subFile.Encoding)
        frmMain.Text = subFile.Name
        MenuSelect(nIndex)
        Return subFile
    End Function
    ''' <summary>
    ''' Linear search by name that returns the first match, or -1 when no name matches.
    ''' </summary>
    Private Function GetIndex(ByVal sInput As String) As Integer
        Dim i As Integer

        For i = 0 To InnerList.Count() - 1
            If sInput = CType(InnerList.Item(i), Files).Name Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Sub MenuSelect(ByVal nValue As Integer)

        ' Document positions are shifted by 8 because the menu's first eight items are not
        ' documents.
        nValue += 8

        With mnuList
            Try
                Dim count As Integer

                For count = 8 To .MenuItems.Count - 1
                    .MenuItems(count).Checked = False
                Next
                .MenuItems(nValue).Checked = True
            Catch Ex As Exception When nValue < 0
                If InnerList.Count > 0 Then
                    nIndex = 0
                    MenuSelect(nIndex)
                End If
            End Try
        End With
    End Sub

    Public Function Item(ByVal Index As Integer) As Files
        Return InnerList.Item(Index)
    End Function

    Public Function Item(ByVal subFile As Files) As Files
        Dim i As Integer

        ' For a document that is not in the list, IndexOf gives -1, and InnerList.Item then
        ' throws.
        i = InnerList.IndexOf(subFile)
        Return InnerList.Item(i)
    End Function

    Public Sub Remove(ByVal Index As Integer)
        Dim subFile As Files

        subFile = CType(InnerList.Item(Index), Files)
        ' The editor holds the selected document's text, which closing another document keeps.
        If Not Index = nIndex And Not frmMain.tbSrc.Text = SelectedItem.Data Then
            SelectedItem.Data = frmMain.tbSrc.Text
            SelectedItem.Changed = True
        End If

        ' The menu item goes first, so items and documents line up again once the document is
        ' removed below.
        mnuList.MenuItems.RemoveAt(Index + 8)

        If InnerList.Count > 1 Then
            ' The selection moves back by one unless it is already on the first document or the
            ' closed document comes after it.
            If nIndex = 0 Then
                nIndex = 0
            ElseIf Index <= nIndex Then
                nIndex -= 1
            End If
        Else

        End If

        If Not subFile Is Nothing Then
            InnerList.Remove(subFile)
        End If
        ' Example: with three documents, document 2 selected and document 0 closed, nIndex becomes
        ' 1, which is the same document after the shift. FileActivate is then called with nIndex
        ' already set, so it skips its write-back, and the closed document's text is never copied
        ' into its neighbour. Closing the last remaining document leaves nothing to activate.
        If Count > 0 Then FileActivate(mnuList.MenuItems(nIndex + 8))
    End Sub

    Public Function SelectedItem() As Files
        ' While no document is selected, SelectedIndex is -1, which InnerList.Item rejects.
        Return CType(InnerList.Item(SelectedIndex), Files)
    End Function
End Class
Public Class Files
    Private sPath As String = ""
    Private sName As String = ""
    Private sData As String = ""
    Private bChanged As Boolean = False
    Private bNoname As Boolean = False
    Private objEncoding As Text.Encoding

    ''' <summary>
    ''' Returns the full path, which is empty for an untitled document.
    ''' </summary>
    Public ReadOnly Property DisplayData() As String
        Get
            Return sPath
        End Get
    End Property
    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal sNewValue As String)
            sName = sNewValue
        End Set
    End Property
    Public Property Path() As String
        Get
            Return sPath
        End Get
        Set(ByVal sNewValue As String)
            sPath = sNewValue
            ' For dir\a.txt, InStrRev gives 4 and Substring(4) yields a.txt. A path with no
            ' backslash gives 0, so the whole path becomes the name.
            sName = sPath.Substring(InStrRev(sPath, "\"))
        End Set
    End Property
    Public Property Encoding() As Text.Encoding
        Get
            Return objEncoding
        End Get
        Set(ByVal Value As Text.Encoding)
            objEncoding = Value
        End Set
    End Property
    Public Property Data() As String
        Get
            Return sData
        End Get
        Set(ByVal sNewData As String)
            sData = sNewData
        End Set
    End Property

    Public Property Changed() As Boolean
        Get
            Return bChanged
        End Get
        Set(ByVal Value As Boolean)
            bChanged = Value
        End Set
    End Property

    Public Property IsNoname() As Boolean
        Get
            Return bNoname
        End Get
        Set(ByVal Value As Boolean)
            bNoname = Value
        End Set
    End Property
    Public Sub SaveFile(ByVal sNewData As String, Optional ByVal sNewPath As String = "Default", Optional ByVal objEncode As Text.Encoding = Nothing, Optional ByVal bIsNoname As Boolean = False)
        ' Holds the path from before any change, so the check below can tell when the document is
        ' saved under a new name.
        Dim sTempPath As String = Path

        If objEncode Is Nothing Then
            objEncode = objEncoding
        End If

        ' The value "Default" means the current path is kept.
        If sNewPath = "Default" Then
            sNewPath = Path
        ElseIf Not sNewPath = sPath Then
            Path = sNewPath
        End If

        If bIsNoname Or Not Path = sTempPath Then
            ' Renames the selected document's menu item and the caption, so the document being
            ' saved must be the selected one.
            frmMain.mnuView.MenuItems(frmMain.clsData.SelectedIndex + 8).Text = Name
            frmMain.Text = Name
        End If
        ' Path and text are stored before the write, so they stay updated even if the write fails.
        sData = sNewData

        Dim nPreamble As Integer
        Dim bytPreamble As Byte()
        Dim bytTemp As Byte()
        Dim sEncodeName As String

        sEncodeName = objEncode.WebName

        ' Encodings are matched by their web names, as UTF-16 LE and BE share one type name. Only
        ' UTF-16 LE, UTF-16 BE and UTF-8 get a byte-order mark. A one-element array means none.
        Select Case sEncodeName
            Case Text.Encoding.Unicode.WebName
                ReDim bytPreamble(1)
                bytPreamble(0) = &HFF
                bytPreamble(1) = &HFE
            Case Text.Encoding.BigEndianUnicode.WebName
                ReDim bytPreamble(1)
                bytPreamble(0) = &HFE
                bytPreamble(1) = &HFF
            Case Text.Encoding.UTF8.WebName
                ReDim bytPreamble(2)
                bytPreamble(0) = &HEF
                bytPreamble(1) = &HBB
                bytPreamble(2) = &HBF
            Case Else
                ReDim bytPreamble(0)
        End Select

        Dim objNewStream As FileStream
        Dim bytNewData As Byte()

        ' File.Create replaces any existing file at the path and empties it before the new bytes
        ' are written.
        objNewStream = File.Create(sPath)

        Try
            ' The text is encoded as UTF-16 LE and then converted to the target encoding, which
            ' adds no preamble of its own.
            bytTemp = Text.Encoding.Convert(Text.Encoding.Unicode, objEncode, Text.Encoding.Unicode.GetBytes(sData))
            If bytPreamble.Length = 1 Then
                ' ReDim takes an upper bound, so this array is one byte longer than bytTemp.
                ReDim bytNewData(bytTemp.Length)
                Array.Copy(bytTemp, bytNewData, bytTemp.Length)
            Else
                ReDim bytNewData(bytPreamble.Length + bytTemp.Length)
                For nPreamble = 0 To bytPreamble.Length + bytTemp.Length - 1
                    If nPreamble < bytPreamble.Length Then
                        bytNewData(nPreamble) = bytPreamble(nPreamble)
                    Else
                        bytNewData(nPreamble) = bytTemp(nPreamble - bytPreamble.Length)
                    End If
                Next
            End If
            If objNewStream.CanWrite Then
                ' Length - 1 drops the extra byte that ReDim added. Example: UTF-8 with two ASCII
                ' characters gives 3 + 2 as the upper bound, an array of 6 bytes, and 5 bytes
                ' written.
                objNewStream.Write(bytNewData, 0, bytNewData.Length - 1)
            Else
                MsgBox("파일에 데이터를 쓸 수 없습니다.")
            End If
        Finally
            ' The file is closed even when the conversion or the write fails.
            objNewStream.Close()
        End Try

        ' A successful save leaves the document unchanged, no longer untitled, and in the encoding
        ' it was written in.
        objEncoding = objEncode
        Changed = False
        IsNoname = False
    End Sub
    Public Function fnGetByte() As Byte()
        ' Returns the text as UTF-16 LE bytes with no byte-order mark, whatever the document's own
        ' encoding is.
        Return Text.Encoding.Unicode.GetBytes(sData)
    End Function
End Class
