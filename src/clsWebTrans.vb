' Translates text by sending it to one of four web translation services over HTTP, cutting the
' translated passage out of the returned page and writing it into a TextBox. Display names picked
' in three ComboBoxes become Engine and Language values, and a Language becomes a service code
' through two arrays kept in the enum's order. Init must run first to bind the combo boxes.
' UpdateCmbSrc and UpdateCmbDest then rebuild the language lists for the chosen engine, using
' private fields that remember the last selections so rebuilding is skipped when nothing relevant
' changed. WebTransThread runs a request from the public fields, so those must be filled before it
' is started.
Imports System.Net
Imports System.Text

Public Class clsWebTrans

#Region "Enumerations"
    ''' <summary>
    ''' The order of these members matches the names added by Init and matched by GetEngineType.
    ''' </summary>
    Public Enum Engine
        Google
        BabelFish
        OCN
        Naver
    End Enum

    ''' <summary>
    ''' Each member's ordinal is used as an index into sLanguage and sLangValue, so inserting or
    ''' reordering a member means changing both arrays at the same position.
    ''' </summary>
    Public Enum Language
        언어감지
        갈리시아어
        그리스어
        네덜란드어
        노르웨이어
        덴마크어
        독일어
        라트비아어
        러시아어
        루마니아어
        리투아니아어
        마케도니아어
        말레이어
        몰타어
        베트남어
        벨로루시어
        불가리아어
        세르비아어
        스와힐리어
        스웨덴어
        스페인어
        슬로바키아어
        슬로베니아어
        아랍어
        아이슬란드어
        아일랜드어
        아프리칸스어
        알바니아어
        에스토니아어
        영어
        우크라이나어
        웨일즈어
        이디시어
        이탈리아어
        인도네시아어
        일본어
        중국어
        체코어
        카탈로니아어
        크로아티아어
        타갈로그어
        태국어
        터키어
        페르시아어
        포르투갈어
        폴란드어
        프랑스어
        핀란드어
        한국어
        헝가리어
        히브리어
        힌디어
    End Enum
#End Region

#Region "Variables"
    ''' <summary>
    ''' Display names, one per Language member and in the same order, which GetLangType searches.
    ''' Some differ from the enum identifiers: the first has a space and the Norwegian entry carries
    ''' a suffix, so callers must pass these exact strings.
    ''' </summary>
    Private sLanguage() As String = { _
        "언어 감지", "갈리시아어", "그리스어", "네덜란드어", "노르웨이어 (보크몰)", "덴마크어", _
        "독일어", "라트비아어", "러시아어", "루마니아어", "리투아니아어", "마케도니아어", _
        "말레이어", "몰타어", "베트남어", "벨로루시어", "불가리아어", "세르비아어", _
        "스와힐리어", "스웨덴어", "스페인어", "슬로바키아어", "슬로베니아어", "아랍어", _
        "아이슬란드어", "아일랜드어", "아프리칸스어", "알바니아어", "에스토니아어", "영어", _
        "우크라이나어", "웨일즈어", "이디시어", "이탈리아어", "인도네시아어", "일본어", _
        "중국어", "체코어", "카탈로니아어", "크로아티아어", "타갈로그어", "태국어", _
        "터키어", "페르시아어", "포르투갈어", "폴란드어", "프랑스어", "핀란드어", _
        "한국어", "헝가리어", "히브리어", "힌디어"}
    ''' <summary>
    ''' Service codes parallel to sLanguage. GetLangValue indexes this array by the enum ordinal;
    ''' for example, Language.중국어 gives "zh-CN".
    ''' </summary>
    Private sLangValue() As String = { _
        "auto", "gl", "el", "nl", "no", "da", _
        "de", "lv", "ru", "ro", "lt", "mk", _
        "ms", "mt", "vi", "be", "bg", "sr", _
        "sw", "sv", "es", "sk", "sl", "ar", _
        "is", "ga", "af", "sq", "et", "en", _
        "uk", "cy", "yi", "it", "id", "ja", _
        "zh-CN", "cs", "ca", "hr", "tl", "th", _
        "tr", "fa", "pt", "pl", "fr", "fi", _
        "ko", "hu", "iw", "hi"}

    ''' <summary>
    ''' Bound by Init; UpdateCmbSrc and UpdateCmbDest dereference these, so calling them before Init
    ''' fails.
    ''' </summary>
    Private cmbEngine As ComboBox
    Private cmbSrc As ComboBox
    Private cmbDest As ComboBox
    ''' <summary>
    ''' Target and request fields read by WebTransThread. They hold display strings, not enum
    ''' values, and are converted through GetEngineType and GetLangType.
    ''' </summary>
    Public textboxTarget As TextBox

    Public sSrcText As String
    Public sSrcEngine As String
    Public sSrcLanguage As String
    Public sDestLanguage As String

    ''' <summary>
    ''' Matches ApplyText's signature so Control.Invoke can run it on the thread that owns the
    ''' TextBox.
    ''' </summary>
    Public Delegate Sub ApplyTextDelegate(ByVal tbTarget As TextBox, ByVal sText As String)

#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Builds the request for the chosen engine, sends it, cuts the result between engine-specific
    ''' start and end markers, and then hands the text, or an empty string on any exception, to
    ''' ApplyText.
    ''' </summary>
    Public Sub WebTrans(ByRef tbTarget As TextBox, ByVal sInput As String, _
                        ByVal nEngine As Engine, _
                        ByVal nFrom As Language, ByVal nTo As Language)

        Dim objStream As IO.Stream
        Dim objRequest As WebRequest
        Dim objResponse As WebResponse

        Dim webContent As String = ""
        Dim webUrl As String = ""
        ' POST is the default; only Google switches to GET, with all parameters in the query
        ' string.
        Dim webMethod As String = "POST"
        Dim webPostData As String = ""
        Dim LangFrom As String = ""
        Dim LangTo As String = ""

        LangFrom = GetLangValue(nFrom, nEngine)
        LangTo = GetLangValue(nTo, nEngine)

        ' Percent-encodes the UTF-8 bytes of the input so it can go into either a query string or
        ' a form body unchanged.
        Dim utf8text As String = System.Uri.EscapeDataString(sInput)

        Try
            Select Case nEngine
                Case Engine.Google
                    webUrl = "http://translate.google.com/translate_t?hl=en&ie=UTF8&oe=UTF8&js=n&submit=Translate"
                    ' Codes come from GetLangValue, so Language.언어감지 gives sl=auto.
                    webUrl = webUrl & "&sl=" & LangFrom
                    webUrl = webUrl & "&tl=" & LangTo
                    webUrl = webUrl & "&text=" & utf8text
                    webMethod = "GET"
                Case Engine.BabelFish
                    webUrl = "http://babelfish.yahoo.com/translate_txt"
                    webMethod = "POST"
                    webPostData = "ei=UTF-8&doit=done&fr=bf-home&intl=1&tt=urltext"
                    webPostData = webPostData & "&trtext=" & utf8text
                    ' The language pair is sent as from_to; with English to Chinese this becomes
                    ' lp=en_zh, because GetLangValue overrides the Chinese code for this engine.
                    webPostData = webPostData & "&lp=" & LangFrom
                    webPostData = webPostData & "_" & LangTo & "&btnTrTxt=Translate"
                Case Engine.OCN
                    webUrl = "http://cgi01.ocn.ne.jp/cgi-bin/translation/index.cgi"
                    webMethod = "POST"
                    ' The two codes are joined with no separator; Japanese to Korean gives
                    ' langpair=jako.
                    webPostData = "langpair=" & LangFrom & LangTo
                    webPostData = webPostData & "&sourceText=" & utf8text
                    webPostData = webPostData & "&transltate=%E7%BF%BB+%E8%A8%B3"
                Case Engine.Naver
                    webUrl = "http://j2k.naver.com/short_trans/translate_300_japan_service_trans.php"
                    webMethod = "POST"
                    ' GetLangValue maps Japanese and Korean to single letters for this engine, so
                    ' Japanese to Korean gives mode=j2k.
                    webPostData = "mode=" & LangFrom & "2" & LangTo
                    webPostData = webPostData & "&body=" & utf8text
            End Select

            objRequest = WebRequest.Create(webUrl)
            objRequest.Headers.Add("CacheControl", "no-cache")
            objRequest.Headers.Add("AcceptCharset", Encoding.UTF8.WebName)
            objRequest.Method = webMethod

            If webMethod = "POST" Then
                ' The body is escaped, so it is plain ASCII; ContentLength must be set from the
                ' byte count before the request stream is opened.
                Dim PostDataArr As Byte() = System.Text.Encoding.UTF8.GetBytes(webPostData)
                objRequest.ContentType = "application/x-www-form-urlencoded"
                objRequest.ContentLength = PostDataArr.Length
                objStream = objRequest.GetRequestStream()
                objStream.Write(PostDataArr, 0, PostDataArr.Length)
                objStream.Close()
            End If

            ' For an error status, GetResponse throws a WebException, which goes to the Catch
            ' block.
            objResponse = objRequest.GetResponse()
            Console.WriteLine(CType(objResponse, HttpWebResponse).StatusDescription)

            objStream = objResponse.GetResponseStream()

            ' DoEvents around the read lets the calling thread's message queue run while the page
            ' downloads.
            Dim str As New IO.StreamReader(objStream)
            System.Windows.Forms.Application.DoEvents()
            webContent = str.ReadToEnd
            System.Windows.Forms.Application.DoEvents()

            Dim ResultStart As Integer
            Dim ResultEnd As Integer
            Dim ResultStartString As String
            Dim ResultEndString As String
            Select Case nEngine
                Case Engine.Google
                    ResultStartString = "<div id=result_box dir=""ltr"">"
                    ResultEndString = "</div>"

                    ' InStr is 1-based, so ResultStart is the 1-based position of the first result
                    ' character. If the marker starts at 10 and is 28 long, ResultStart is 38, and
                    ' Substring(37, ...) reads that same character at its 0-based index.
                    ResultStart = InStr(webContent, ResultStartString) + ResultStartString.Length
                    ' The end marker is searched from ResultStart onward. If it is absent, InStr
                    ' returns 0, the Substring length goes negative and throws, and the page is
                    ' discarded in Catch.
                    ResultEnd = InStr(ResultStart, webContent, ResultEndString)

                    webContent = webContent.Substring(ResultStart - 1, ResultEnd - ResultStart)
                    ' The longer variants are replaced first, so " vbCr <br> " collapses into a
                    ' single line break. Replacing the bare "<br>" first would leave stray spaces
                    ' and carriage returns in front of each new line.
                    webContent = webContent.Replace(" " & vbCr & "<br> ", vbCrLf)
                    webContent = webContent.Replace(" " & vbCr & "<br>", vbCrLf)
                    webContent = webContent.Replace(vbCr & "<br> ", vbCrLf)
                    webContent = webContent.Replace(vbCr & "<br>", vbCrLf)
                    webContent = webContent.Replace("<br>", vbCrLf)
                    webContent = webContent.Replace("&quot;", """")
                Case Engine.BabelFish
                    ResultStartString = "<div id=""result""><div style=""padding:0.6em;"">"
                    ResultEndString = "</div>"

                    ResultStart = InStr(webContent, ResultStartString) + ResultStartString.Length
                    ResultEnd = InStr(ResultStart, webContent, ResultEndString)

                    webContent = webContent.Substring(ResultStart - 1, ResultEnd - ResultStart)
                    ' Bare LF line ends are widened to CRLF so a multiline TextBox shows them as
                    ' breaks.
                    webContent = webContent.Replace(vbLf, vbCrLf)
                    webContent = webContent.Replace("&quot;", """")
                Case Engine.OCN
                    ResultStartString = "<TEXTAREA NAME=""responseText"""
                    ResultEndString = "</TEXTAREA>"

                    ResultStart = InStr(webContent, ResultStartString) + ResultStartString.Length
                    ' The start marker stops inside the opening tag, so a second search moves past
                    ' any remaining attributes to the tag's ">". The +1 then skips that character.
                    ResultStart = InStr(ResultStart, webContent, ">") + 1
                    ResultEnd = InStr(ResultStart, webContent, ResultEndString)

                    webContent = webContent.Substring(ResultStart - 1, ResultEnd - ResultStart)
                Case Engine.Naver
                    ResultStartString = "{ result:"""
                    ResultEndString = """  }"

                    ResultStart = InStr(webContent, ResultStartString) + ResultStartString.Length
                    ResultEnd = InStr(ResultStart, webContent, ResultEndString)

                    webContent = webContent.Substring(ResultStart - 1, ResultEnd - ResultStart)
                    ' Here the result is script text, so line breaks arrive as a literal
                    ' backslash-n sequence, not as characters.
                    webContent = webContent.Replace("\n", vbCrLf)
                    webContent = webContent.Replace("&quot;", """")
            End Select

            ' The reader, stream and response are closed only on success; the Catch block closes
            ' what it can on failure.
            str.Close()
            objStream.Close()
            objResponse.Close()
        Catch ex As Exception
            If Not objStream Is Nothing Then objStream.Close()
            If Not objResponse Is Nothing Then objResponse.Close()
            MsgBox("인터넷 연결을 확인해 주십시오." & vbCr & vbCr & ex.Message)
            ' A page that could not be cut is not shown as the translation.
            webContent = ""
        End Try

        ' When called from a worker thread such as WebTransThread, Invoke blocks until ApplyText
        ' has run on the control's own thread.
        If tbTarget.InvokeRequired Then
            tbTarget.Invoke(New ApplyTextDelegate(AddressOf ApplyText), tbTarget, webContent)
        Else
            ApplyText(tbTarget, webContent)
        End If
    End Sub

    ''' <summary>
    ''' Overload taking the display strings used in the combo boxes. Unknown language names map to
    ''' Language.언어감지.
    ''' </summary>
    Public Sub WebTrans(ByRef tbTarget As TextBox, ByVal sInput As String, _
                        ByVal sEngine As String, _
                        ByVal sFrom As String, ByVal sTo As String)
        WebTrans(tbTarget, sInput, GetEngineType(sEngine), GetLangType(sFrom), GetLangType(sTo))
    End Sub

    ''' <summary>
    ''' Has no parameters, so it can serve as a thread entry point. It reads textboxTarget and the
    ''' four public string fields, which must be set beforehand.
    ''' </summary>
    Public Sub WebTransThread()
        WebTrans(textboxTarget, sSrcText, sSrcEngine, sSrcLanguage, sDestLanguage)
    End Sub

    Private Sub ApplyText(ByVal tbTarget As TextBox, ByVal sText As String)
        tbTarget.Text = sText
    End Sub

    ''' <summary>
    ''' Stores the three combo boxes for later use and fills the engine list with the exact names
    ''' that GetEngineType and both Update methods compare against.
    ''' </summary>
    Public Sub Init(ByRef comboEngine As ComboBox, ByRef comboSrc As ComboBox, ByRef comboDest As ComboBox)
        cmbEngine = comboEngine
        cmbSrc = comboSrc
        cmbDest = comboDest

        cmbEngine.Items.Clear()

        cmbEngine.Items.Add("Google")
        cmbEngine.Items.Add("BabelFish")
        cmbEngine.Items.Add("OCN")
        cmbEngine.Items.Add("Naver")
    End Sub

    ''' <summary>
    ''' Rebuilds the source list only when the engine has changed since the last rebuild.
    ''' AddComboList keeps the previous choice if the new list contains it: switching from Google to
    ''' OCN keeps 영어, but 프랑스어 falls back to the first item.
    ''' </summary>
    Public Sub UpdateCmbSrc()
        Dim sTemp As String

        ' The current text is captured before Items.Clear, because clearing can reset the
        ' selection.
        sTemp = cmbSrc.Text

        If sOldSrcEngine = cmbEngine.Text Then Exit Sub
        sOldSrcEngine = cmbEngine.Text

        cmbSrc.Items.Clear()

        Select Case cmbEngine.Text
            Case "Google"
                AddComboList(cmbSrc, sTemp, sLanguage)
            Case "BabelFish"
                Dim strLang() As String = {"그리스어", _
                                           "네덜란드어", _
                                           "독일어", _
                                           "러시아어", _
                                           "스페인어", _
                                           "영어", _
                                           "이탈리아어", _
                                           "일본어", _
                                           "중국어", _
                                           "포르투갈어", _
                                           "프랑스어", _
                                           "한국어"}
                AddComboList(cmbSrc, sTemp, strLang)
            Case "OCN"
                Dim strLang() As String = {"영어", "일본어", "한국어"}
                AddComboList(cmbSrc, sTemp, strLang)
            Case "Naver"
                Dim strLang() As String = {"일본어", "한국어"}
                AddComboList(cmbSrc, sTemp, strLang)
            Case Else
                Debug.WriteLine("Error!")
        End Select
    End Sub

    ''' <summary>
    ''' Together with sOldEngine, remembers the source and engine of the last UpdateCmbDest rebuild.
    ''' </summary>
    Private sOldSrc As String
    ''' <summary>
    ''' True after a rebuild under Google. The Google destination list does not depend on the
    ''' source, so later source changes skip the rebuild while the engine stays Google.
    ''' </summary>
    Private bCanUseAll As Boolean
    Private sOldSrcEngine As String
    Private sOldEngine As String

    ''' <summary>
    ''' Rebuilds the destination list from the engine and the currently selected source, because the
    ''' non-Google services each accept only certain pairs.
    ''' </summary>
    Public Sub UpdateCmbDest()
        Dim sTemp As String

        sTemp = cmbDest.Text

        ' A rebuild is needed only when the source or the engine differs from the last rebuild.
        If sOldSrc = cmbSrc.Text And sOldEngine = cmbEngine.Text Then Exit Sub
        If bCanUseAll = True And cmbEngine.Text = "Google" Then Exit Sub
        sOldSrc = cmbSrc.Text
        sOldEngine = cmbEngine.Text

        cmbDest.Items.Clear()

        Select Case cmbEngine.Text
            Case "Google"
                AddComboList(cmbDest, sTemp, sLanguage)
            Case "BabelFish"
                Select Case cmbSrc.Text
                    ' These sources pair only with English, so the single item is selected
                    ' directly and any previous destination is dropped.
                    Case "러시아어", "중국어", "일본어", "한국어"
                        cmbDest.Items.Add("영어")
                        cmbDest.SelectedIndex = 0
                    Case "그리스어", "네덜란드어", "독일어", "스페인어", "이탈리아어", "포르투갈어"
                        Dim strLang() As String = {"영어", "프랑스어"}
                        AddComboList(cmbDest, sTemp, strLang)
                    Case "영어"
                        Dim strLang() As String = {"그리스어", _
                                                   "네덜란드어", _
                                                   "독일어", _
                                                   "러시아어", _
                                                   "스페인어", _
                                                   "이탈리아어", _
                                                   "일본어", _
                                                   "중국어", _
                                                   "포르투갈어", _
                                                   "프랑스어", _
                                                   "한국어"}
                        AddComboList(cmbDest, sTemp, strLang)
                    Case "프랑스어"
                        Dim strLang() As String = {"그리스어", _
                                                   "네덜란드어", _
                                                   "독일어", _
                                                   "스페인어", _
                                                   "영어", _
                                                   "이탈리아어", _
                                                   "포르투갈어", _
                                                   "한국어"}
                        AddComboList(cmbDest, sTemp, strLang)
                End Select
            Case "OCN"
                Select Case cmbSrc.Text
                    Case "영어" : cmbDest.Items.Add("일본어") : cmbDest.Text = "일본어"
                    Case "일본어" : cmbDest.Items.Add("영어") : cmbDest.Items.Add("한국어") : cmbDest.Text = "한국어"
                    Case "한국어" : cmbDest.Items.Add("일본어") : cmbDest.Text = "일본어"
                End Select
            Case "Naver"
                ' In a single-line If, both colon-separated statements after Then belong to the
                ' Then branch, and both after Else belong to Else. Any source other than 일본어
                ' therefore gives 일본어 as the target.
                If cmbSrc.Text = "일본어" Then cmbDest.Items.Add("한국어") : cmbDest.Text = "한국어" Else cmbDest.Items.Add("일본어") : cmbDest.Text = "일본어"
            Case Else
                Debug.WriteLine("Error!")
        End Select

        ' Set from the engine just used, so it takes effect on the next call.
        If sOldEngine = "Google" Then bCanUseAll = True Else bCanUseAll = False
    End Sub
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Starts from the code at the enum's ordinal and applies per-engine overrides: BabelFish uses
    ''' "zh" for Chinese, and Naver uses "j" and "k" for Japanese and Korean. Languages a service
    ''' does not support are not filtered here.
    ''' </summary>
    Private Function GetLangValue(ByVal nLang As Language, ByVal nEngine As Engine) As String
        Dim sRet As String
        sRet = sLangValue(nLang)

        Select Case nEngine
            Case Engine.BabelFish
                If nLang = Language.중국어 Then sRet = "zh"
            Case Engine.Naver
                If nLang = Language.일본어 Then
                    sRet = "j"
                ElseIf nLang = Language.한국어 Then
                    sRet = "k"
                End If
        End Select

        Return sRet
    End Function

    ''' <summary>
    ''' Linear search through sLanguage; the matching index is cast back to the enum. No match
    ''' returns index 0, so "노르웨이어" without its suffix becomes auto-detect.
    ''' </summary>
    Private Function GetLangType(ByVal sLang As String) As Language
        Dim iCount As Integer = 0

        For Each s As String In sLanguage
            If s = sLang Then
                Return CType(iCount, Language)
            Else
                iCount += 1
            End If
        Next

        Return Language.언어감지
    End Function

    ''' <summary>
    ''' Adds all items, then selects sOldItem if the list contains it, or the first item otherwise.
    ''' Every caller in this class passes a non-empty list, so index 0 exists.
    ''' </summary>
    Private Sub AddComboList(ByRef cmbTarget As ComboBox, ByVal sOldItem As String, ByVal sItems() As String)
        Dim bIsTextSet As Boolean

        For Each sTemp As String In sItems
            cmbTarget.Items.Add(sTemp)
        Next

        For Each sTemp As String In sItems
            If sTemp = sOldItem Then
                cmbTarget.Text = sTemp
                bIsTextSet = True
                Exit For
            End If
        Next

        If bIsTextSet = False Then cmbTarget.SelectedIndex = 0
    End Sub

    Private Function GetEngineType(ByVal sName As String) As Engine
        Select Case sName
            Case "Google"
                Return Engine.Google
            Case "BabelFish"
                Return Engine.BabelFish
            Case "OCN"
                Return Engine.OCN
            Case "Naver"
                Return Engine.Naver
            Case Else
                ' After the unmatched case the function ends without Return, so it yields the enum
                ' default, Engine.Google.
                Debug.WriteLine("Error!")
        End Select
    End Function
#End Region

End Class
