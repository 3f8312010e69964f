' Stand-in for the four online translators (Google, BabelFish, OCN, Naver), which are gone and out
' of reach. The program finds it through the http_proxy setting, so each request arrives with its
' absolute URL. The request is read as clsWebTrans.WebTrans builds it, and the answer comes in the
' page format that WebTrans cuts the result out of. The text is translated word by word with a
' small glossary of Korean, English and Japanese words; unknown words pass through as they are.
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' Start listens on the loopback address and hands each accepted connection to the thread pool,
''' where Serve answers one request and closes the connection. Serve reads the header up to the
''' blank line, answers an Expect header with 100 Continue, and reads exactly Content-Length bytes
''' of body. The query string and the form body are merged into one set of fields, with a body field
''' replacing a query field of the same name. Answer picks the page by the URL's host; any other
''' host gets an empty 404. Translate leaves text unchanged when the target language is not ko, en
''' or ja; otherwise the first glossary row that matches a word, ignoring case, replaces it.
''' </summary>
Public Module TransServer
    Private ReadOnly sLanguages() As String = {"ko", "en", "ja"}
    ' One row a word, in the order of sLanguages.
    Private ReadOnly sGlossary()() As String = {
        New String() {"안녕하세요", "hello", "こんにちは"},
        New String() {"세계", "world", "世界"},
        New String() {"나는", "I", "私は"},
        New String() {"너는", "you", "あなたは"},
        New String() {"학생", "student", "学生"},
        New String() {"입니다", "am", "です"},
        New String() {"책", "book", "本"},
        New String() {"물", "water", "水"},
        New String() {"고양이", "cat", "猫"},
        New String() {"개", "dog", "犬"},
        New String() {"사랑", "love", "愛"},
        New String() {"오늘", "today", "今日"},
        New String() {"내일", "tomorrow", "明日"},
        New String() {"좋은", "good", "良い"},
        New String() {"아침", "morning", "朝"},
        New String() {"감사합니다", "thanks", "ありがとう"}}

    ''' <summary>Usage: TransServer PORT. Serves on 127.0.0.1 until it is stopped.</summary>
    Public Sub Main(ByVal args() As String)
        Start(CInt(args(0)))
        Console.WriteLine("translation stand-in on 127.0.0.1:" & args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Listens on 127.0.0.1 (port 0 takes a free one) and returns the port.</summary>
    Public Function Start(ByVal nPort As Integer) As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, nPort)
        listener.Start()
        Dim thAccept As New Thread(
            Sub()
                Do
                    Dim client As TcpClient = listener.AcceptTcpClient()
                    ThreadPool.QueueUserWorkItem(Sub() Serve(client))
                Loop
            End Sub)
        thAccept.IsBackground = True
        thAccept.Start()
        Return CType(listener.LocalEndpoint, IPEndPoint).Port
    End Function

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim sHead As String = ReadHead(stream)
            Dim sLines() As String = sHead.Split(New String() {vbCrLf}, StringSplitOptions.None)
            Dim objUri As New Uri(sLines(0).Split(" "c)(1))
            Dim nLength As Integer = 0
            For Each sLine As String In sLines
                Dim sName As String = sLine.Split(":"c)(0).Trim.ToLower
                If sName = "content-length" Then nLength = CInt(sLine.Substring(sLine.IndexOf(":") + 1))
                If sName = "expect" Then Send(stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            Next
            Dim bytBody(nLength - 1) As Byte
            Dim nRead As Integer = 0
            While nRead < nLength
                nRead += stream.Read(bytBody, nRead, nLength - nRead)
            End While

            Dim dicParams As Dictionary(Of String, String) = ParseForm(objUri.Query.TrimStart("?"c))
            For Each pair As KeyValuePair(Of String, String) In ParseForm(Encoding.UTF8.GetString(bytBody))
                dicParams(pair.Key) = pair.Value
            Next

            Dim sPage As String = Answer(objUri.Host, dicParams)
            Dim bytPage() As Byte = Encoding.UTF8.GetBytes(sPage)
            Send(stream, If(sPage = "", "HTTP/1.1 404 Not Found", "HTTP/1.1 200 OK") & vbCrLf &
                 "Content-Type: text/html; charset=utf-8" & vbCrLf &
                 "Content-Length: " & bytPage.Length & vbCrLf &
                 "Connection: close" & vbCrLf & vbCrLf)
            stream.Write(bytPage, 0, bytPage.Length)
        End Using
    End Sub

    ''' <summary>The page each engine's server gives, with the translation where it is cut out.</summary>
    Private Function Answer(ByVal sHost As String, ByVal dicParams As Dictionary(Of String, String)) As String
        Select Case sHost
            Case "translate.google.com"
                Dim sText As String = Translate(dicParams("text"), dicParams("sl"), dicParams("tl"))
                Return "<html><body><div id=result_box dir=""ltr"">" & Quote(sText).Replace(vbLf, "<br>") & "</div></body></html>"
            Case "babelfish.yahoo.com"
                Dim sPair() As String = dicParams("lp").Split("_"c)
                Dim sText As String = Translate(dicParams("trtext"), sPair(0), sPair(1))
                Return "<html><body><div id=""result""><div style=""padding:0.6em;"">" & Quote(sText) & "</div></div></body></html>"
            Case "cgi01.ocn.ne.jp"
                Dim sPair As String = dicParams("langpair")
                Dim sText As String = Translate(dicParams("sourceText"), sPair.Substring(0, 2), sPair.Substring(2))
                Return "<html><body><TEXTAREA NAME=""responseText"" ROWS=""10"" COLS=""40"">" & sText.Replace(vbLf, vbCrLf) & "</TEXTAREA></body></html>"
            Case "j2k.naver.com"
                Dim sMode() As String = dicParams("mode").Split("2"c)
                Dim sText As String = Translate(dicParams("body"), NaverCode(sMode(0)), NaverCode(sMode(1)))
                Return "{ result:""" & Quote(sText).Replace(vbLf, "\n") & """  }"
        End Select
        Return ""
    End Function

    Private Function NaverCode(ByVal sLetter As String) As String
        If sLetter = "k" Then Return "ko"
        Return "ja"
    End Function

    ''' <summary>
    ''' Line by line and word by word. A source of "auto" matches a word in any language.
    ''' </summary>
    Public Function Translate(ByVal sText As String, ByVal sFrom As String, ByVal sTo As String) As String
        Dim nFrom As Integer = Array.IndexOf(sLanguages, sFrom)
        Dim nTo As Integer = Array.IndexOf(sLanguages, sTo)
        Dim listLines As New List(Of String)
        For Each sLine As String In sText.Replace(vbCr, "").Split(ChrW(10))
            Dim sWords() As String = sLine.Split(" "c)
            For i As Integer = 0 To sWords.Length - 1
                For Each sRow() As String In sGlossary
                    If nTo >= 0 AndAlso Matches(sRow, nFrom, sWords(i)) Then sWords(i) = sRow(nTo) : Exit For
                Next
            Next
            listLines.Add(String.Join(" ", sWords))
        Next
        Return String.Join(vbLf, listLines)
    End Function

    Private Function Matches(ByVal sRow() As String, ByVal nFrom As Integer, ByVal sWord As String) As Boolean
        For i As Integer = 0 To sRow.Length - 1
            If (nFrom = -1 OrElse nFrom = i) AndAlso String.Equals(sRow(i), sWord, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Private Function Quote(ByVal sText As String) As String
        Return sText.Replace("""", "&quot;")
    End Function

    Private Function ParseForm(ByVal sForm As String) As Dictionary(Of String, String)
        Dim dicParams As New Dictionary(Of String, String)
        For Each sPair As String In sForm.Split("&"c)
            Dim nEqual As Integer = sPair.IndexOf("=")
            If nEqual > 0 Then
                dicParams(sPair.Substring(0, nEqual)) = Uri.UnescapeDataString(sPair.Substring(nEqual + 1).Replace("+", " "))
            End If
        Next
        Return dicParams
    End Function

    Private Function ReadHead(ByVal stream As Stream) As String
        Dim listBytes As New List(Of Byte)
        Do
            Dim nByte As Integer = stream.ReadByte()
            If nByte < 0 Then Exit Do
            listBytes.Add(CByte(nByte))
        Loop Until listBytes.Count >= 4 AndAlso Encoding.ASCII.GetString(listBytes.ToArray, listBytes.Count - 4, 4) = vbCrLf & vbCrLf
        Return Encoding.ASCII.GetString(listBytes.ToArray)
    End Function

    Private Sub Send(ByVal stream As Stream, ByVal sText As String)
        Dim bytText() As Byte = Encoding.ASCII.GetBytes(sText)
        stream.Write(bytText, 0, bytText.Length)
    End Sub
End Module
