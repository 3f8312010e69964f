' Passes strings from window messages to the main form and keeps the app's settings in the
' registry. MsgWindow hands each WM_USER LParam to a BuildString and forwards its StringOK event
' to frmMain.RespondToMessage. clsPreferences exposes each setting as a property that reads or
' writes one value under a fixed HKEY_CURRENT_USER key. Reading a missing value writes its default
' back, so the key fills in as settings are first read.
Imports Microsoft.WindowsCE.Forms
Imports Microsoft.Win32

Public Class MsgWindow
    Inherits MessageWindow
    ''' <summary>
    ''' One builder per window holds the partial string between messages; WithEvents lets
    ''' BS_StringOK receive its event.
    ''' </summary>
    Public WithEvents BS As New BuildString
    Private msgform As frmMain

    ''' <summary>
    ''' The form is kept only to deliver finished strings.
    ''' </summary>
    Public Sub New(ByVal msgform As frmMain)
        Me.msgform = msgform
    End Sub

    Protected Overloads Overrides Sub WndProc(ByRef msg As Message)
        Select Case msg.Msg
            ' Message 1024 is WM_USER. Its LParam goes to BS.AddChar. Every message, this one
            ' included, still reaches the base handler.
            Case 1024
                BS.AddChar(msg.LParam)
        End Select
        MyBase.WndProc(msg)
    End Sub

    ''' <summary>
    ''' Runs inside WndProc, before MyBase.WndProc, because RaiseEvent calls handlers synchronously.
    ''' </summary>
    Private Sub BS_StringOK(ByVal Result As String) Handles BS.StringOK
        msgform.RespondToMessage(Result)
    End Sub
End Class

''' <summary>
''' Gathers a string one character at a time. Each call carries one character's code, and a code of
''' 0 ends the string: StringOK is raised with the characters gathered, and a new string begins.
''' </summary>
Public Class BuildString
    Public Event StringOK(ByVal Result As String)
    Private sbResult As New System.Text.StringBuilder

    ''' <summary>
    ''' Each code becomes one UTF-16 character through ChrW. For example, calls with 72, 105 and 0
    ''' raise StringOK with "Hi".
    ''' </summary>
    Public Sub AddChar(ByVal nChar As IntPtr)
        If nChar = IntPtr.Zero Then
            Dim sResult As String = sbResult.ToString
            ' The buffer is cleared before the event is raised, so a handler that feeds more
            ' characters starts a new string.
            sbResult.Length = 0
            RaiseEvent StringOK(sResult)
        Else
            sbResult.Append(ChrW(nChar.ToInt32))
        End If
    End Sub
End Class

''' <summary>
''' Nothing is cached: every Get reads the registry and every Set writes it straight away.
''' </summary>
Public Class clsPreferences
    Const nameDestHeight As String = "DestHeight"
    Const nameComboEngine As String = "EngineIndex"
    Const nameComboSrc As String = "SourceIndex"
    Const nameComboDest As String = "DestIndex"
    Const nameFont As String = "FontName"
    Const nameFontSize As String = "FontSize"
    Const nameFontBold As String = "FontBold"
    Const nameCaseSensetive As String = "CaseSensetive"
    Const nameMatchWord As String = "MatchWord"
    Const nameWordwarp As String = "Wordwarp"
    Const nameToolDest As String = "ToolDest"
    Const nameToolFont As String = "ToolFont"
    Const nameToolTrans As String = "ToolTrans"
    Const nameToolSearch As String = "ToolSearch"
    Const nameToolReplace As String = "ToolReplace"
    Const nameEncoding As String = "EncodingIndex"
    Const nameWordWarpLimit As String = "WordWarpLimit"
    Const nameTransLimit As String = "TransLimit"

    ''' <summary>
    ''' Registry.GetValue and SetValue take the full key path; SetValue creates the key if it is
    ''' missing.
    ''' </summary>
    Const sRootKey As String = "HKEY_CURRENT_USER\Software\QuickTransMobile"

    Public Property DestHeight() As Integer
        Get
            ' Reads the value twice and floors it at 20. A stored 12 returns 20; a missing value
            ' writes and returns 100.
            If GetIntegerValue(nameDestHeight, 100) < 20 Then
                Return 20
            Else
                Return GetIntegerValue(nameDestHeight, 100)
            End If
        End Get
        Set(ByVal value As Integer)
            WriteReg(nameDestHeight, value)
        End Set
    End Property

    Public Property EngineIndex() As Integer
        Get
            Return GetIntegerValue(nameComboEngine)
        End Get
        Set(ByVal value As Integer)
            WriteReg(nameComboEngine, value)
        End Set
    End Property
    Public Property SrcIndex() As Integer
        Get
            Return GetIntegerValue(nameComboSrc)
        End Get
        Set(ByVal value As Integer)
            WriteReg(nameComboSrc, value)
        End Set
    End Property
    Public Property DestIndex() As Integer
        Get
            Return GetIntegerValue(nameComboDest, 48)
        End Get
        Set(ByVal value As Integer)
            WriteReg(nameComboDest, value)
        End Set
    End Property
    Public Property FontName() As String
        Get
            Return GetStringValue(nameFont, "Tahoma")
        End Get
        Set(ByVal value As String)
            WriteReg(nameFont, value)
        End Set
    End Property
    Public Property FontSize() As Single
        Get
            ' The default is the string "12". CSng converts whatever comes back, so "12" becomes
            ' 12.0.
            Return CSng(GetSingleValue(nameFontSize, "12"))
        End Get
        Set(ByVal value As Single)
            WriteReg(nameFontSize, value)
        End Set
    End Property
    Public Property FontBold() As Integer
        Get
            Return GetIntegerValue(nameFontBold)
        End Get
        Set(ByVal value As Integer)
            WriteReg(nameFontBold, value)
        End Set
    End Property
    Public Property CaseSensetive() As Boolean
        Get
            ' A Boolean is written through SetValue as text such as "True", which CBool converts
            ' back on reading.
            Return GetBooleanValue(nameCaseSensetive)
        End Get
        Set(ByVal value As Boolean)
            WriteReg(nameCaseSensetive, value)
        End Set
    End Property
    Public Property MatchWord() As Boolean
        Get
            Return GetBooleanValue(nameMatchWord)
        End Get
        Set(ByVal value As Boolean)
            WriteReg(nameMatchWord, value)
        End Set
    End Property
    Public Property Wordwarp() As Boolean
        Get
            Return GetBooleanValue(nameWordwarp, True)
        End Get
        Set(ByVal value As Boolean)
            WriteReg(nameWordwarp, value)
        End Set
    End Property
    Public Property ToolDest() As Boolean
        Get
            Return GetBooleanValue(nameToolDest)
        End Get
        Set(ByVal value As Boolean)
            WriteReg(nameToolDest, value)
        End Set
    End Property
    Public Property ToolFont() As Boolean
        Get
            Return GetBooleanValue(nameToolFont)
        End Get
        Set(ByVal value As Boolean)
            WriteReg(nameToolFont, value)
        End Set
    End Property
    Public Property ToolTrans() As Boolean
        Get
            Return GetBooleanValue(nameToolTrans)
        End Get
        Set(ByVal value As Boolean)
            WriteReg(nameToolTrans, value)
        End Set
    End Property
    Public Property EncodingValue() As System.Text.Encoding
        Get
            ' Stored as a code page. On first read the default Encoding object itself is written,
            ' CInt then fails, and the catch overwrites it with the default's code page, so later
            ' reads parse a number.
            Return GetEncodingValue(nameEncoding, System.Text.Encoding.Default)
        End Get
        Set(ByVal value As System.Text.Encoding)
            WriteReg(nameEncoding, value.CodePage)
        End Set
    End Property
    Public Property WordWarpLimit() As Int32
        Get
            Return GetIntegerValue(nameWordWarpLimit, 40)
        End Get
        Set(ByVal value As Int32)
            WriteReg(nameWordWarpLimit, value)
        End Set
    End Property
    Public Property TransLimit() As Int32
        Get
            Return GetIntegerValue(nameTransLimit, 1000)
        End Get
        Set(ByVal value As Int32)
            WriteReg(nameTransLimit, value)
        End Set
    End Property

    ''' <summary>
    ''' A missing value is written with its default and that default is returned. Any error shows a
    ''' message and returns Nothing, which the callers turn into 0, False or Nothing.
    ''' </summary>
    Private Function GetValue(ByVal sValueName As String, ByVal objDefault As Object) As Object
        Try
            Dim objResult As Object
            objResult = ReadReg(sValueName)

            If objResult Is Nothing Then
                WriteReg(sValueName, objDefault)
                objResult = objDefault
            End If
            Return objResult
        Catch oEx As Exception
            MsgBox("GetValue 에서 오류 발생." + vbCrLf + vbCrLf + oEx.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Stored text that CInt cannot convert, such as "abc", is overwritten with the default. "12.5"
    ''' becomes 12, since CInt rounds half to even.
    ''' </summary>
    Private Function GetIntegerValue(ByVal sValueName As String, Optional ByVal nDefault As Integer = 0) As Integer
        Try
            Return CInt(GetValue(sValueName, nDefault))
        Catch oEx As Exception
            WriteReg(sValueName, nDefault)
            Return nDefault
        End Try
    End Function
    ''' <summary>
    ''' Returns the text; FontSize converts it to Single.
    ''' </summary>
    Private Function GetSingleValue(ByVal sValueName As String, Optional ByVal nDefault As String = "12") As String
        Try
            Return CStr(GetValue(sValueName, nDefault))
        Catch oEx As Exception
            WriteReg(sValueName, nDefault)
            Return nDefault
        End Try
    End Function
    Private Function GetBooleanValue(ByVal sValueName As String, Optional ByVal bDefault As Boolean = False) As Boolean
        Try
            Return CBool(GetValue(sValueName, bDefault))
        Catch oEx As Exception
            WriteReg(sValueName, bDefault)
            Return bDefault
        End Try
    End Function

    Private Function GetStringValue(ByVal sValueName As String, Optional ByVal sDefault As String = "") As String
        Try
            Return CStr(GetValue(sValueName, sDefault))
        Catch oEx As Exception
            WriteReg(sValueName, sDefault)
            Return sDefault
        End Try
    End Function

    Private Function GetEncodingValue(ByVal sValueName As String, Optional ByVal sDefault As System.Text.Encoding = Nothing) As System.Text.Encoding
        Try
            Dim n As Int32 = CInt(GetValue(sValueName, sDefault))
            Return System.Text.Encoding.GetEncoding(n)
        Catch oEx As Exception
            WriteReg(sValueName, sDefault.CodePage)
            Return sDefault
        End Try
    End Function

    ''' <summary>
    ''' Errors are shown in a message box and not raised, so the setters never throw.
    ''' </summary>
    Private Sub WriteReg(ByVal sValueName As String, ByVal objValue As Object)
        Try
            Registry.SetValue(sRootKey, sValueName, objValue)
        Catch oEx As Exception
            MsgBox(oEx.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing both when the value is missing and when the key does not exist, which makes
    ''' GetValue write the default.
    ''' </summary>
    Private Function ReadReg(ByVal sValueName As String) As Object
        Return Registry.GetValue(sRootKey, sValueName, Nothing)
    End Function

End Class
