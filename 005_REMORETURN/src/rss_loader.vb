' Reads an RSS 2.0 or RDF feed into parallel per-item arrays and one combined text, with helpers
' for loading XML, stripping tags, decoding entities and pulling attributes out of enclosure tags.
' RSS_url.load gets its root node from loadXML, fills the item arrays one item at a time, then
' builds out_text from the leading items. readingRSS keeps the last loaded feed in the shared
' myRSS_READR. downloadmediaload starts downloads on a single shared WebClient. The enclosure
' searches work on raw markup strings, not on a parsed document.
Imports System.Xml
Imports System.IO '.NET Frameworkクラスライブラリ

Public Class RSS_url
    Public name As String
    Public url As String
    Public medeiaon As Boolean = False
    ''' <summary>
    ''' A value of 0 makes load put every item into out_text; a positive value limits it to that
    ''' many leading items.
    ''' </summary>
    Public maxcount As Integer = 0
    Public kumi As Integer = -1
    Public sukejyu() As Boolean = New Boolean() {True, True, True, True, True, True, True}
    Public list_on As Boolean = True
    Public out_on As Boolean = True
    Public out_Picture_on As Boolean = False
    Public status As Integer = 0
   
    Public out_text As String

    Public sub_text() As String = New String() {}
    Public sub_title() As String = New String() {}
    Public sub_link() As String

    Public media_Url() As String
    Public media_type() As String

    ''' <summary>
    ''' A second call on the same instance appends the text to out_text again. When the feed is
    ''' missing or unreadable nothing is filled in, and sub_title stays empty.
    ''' </summary>
    Public Sub load()
        Dim rssXML As XmlNode = loadXML(url)
        Dim myXmlNode As XmlNode
        Dim i As Integer
        Dim j As Integer
        Dim max As Integer = -1
        Dim myStr As String
        If Not rssXML Is Nothing Then
            myXmlNode = rssXML '最初の要素にアクセス
            ' Any root whose lower-cased name lacks rdf takes the RSS 2.0 path. There the walk
            ' starts at the root's first child, normally channel, only to read the feed title into
            ' name.
            If myXmlNode.Name.ToLower.IndexOf("rdf") = -1 Then
                'rss2用
                myXmlNode = myXmlNode.FirstChild
                Dim mychildren As XmlNode = myXmlNode
                Console.WriteLine("RSS.2.0")
                While Not IsNothing(mychildren) '要素が見つかっている限り繰り返す

                    If mychildren.Name = "channel" Then
                        For i = 0 To myXmlNode.ChildNodes.Count - 1
                            Select Case myXmlNode.ChildNodes(i).Name
                                Case "title"
                                    name = myXmlNode.ChildNodes(i).InnerText.ToString
                                    Console.WriteLine(name)

                            End Select
                        Next
                    End If
                    mychildren = mychildren.NextSibling
                End While

            End If

            ' This steps one level further down. For RSS 2.0 it walks the children of channel,
            ' where the items live. For RDF the root was not descended into above, so it walks the
            ' root's children, where channel and the items are siblings; the channel case here is
            ' what sets name for RDF feeds.
            myXmlNode = myXmlNode.FirstChild
            While Not IsNothing(myXmlNode) '要素が見つかっている限り繰り返す

                If myXmlNode.Name = "channel" Then
                    For i = 0 To myXmlNode.ChildNodes.Count - 1
                        Select Case myXmlNode.ChildNodes(i).Name
                            Case "title"
                                name = myXmlNode.ChildNodes(i).InnerText.ToString
                                Console.WriteLine(name)

                        End Select
                    Next
                End If



                If myXmlNode.Name = "item" Then
                    ' max is the index of the newest item, so after three items every array has
                    ' length 3 and max is 2.
                    max += 1
                    ReDim Preserve sub_title(max)
                    ReDim Preserve sub_link(max)
                    ReDim Preserve sub_text(max)
                    ReDim Preserve media_Url(max)
                    ReDim Preserve media_type(max)
                    ' load only ever sets the media fields to empty strings; an item with no
                    ' description keeps an empty text.
                    media_Url(max) = ""
                    media_type(max) = ""
                    sub_text(max) = ""
                    For i = 0 To myXmlNode.ChildNodes.Count - 1
                        Select Case myXmlNode.ChildNodes(i).Name
                            Case "title"
                                sub_title(max) = myXmlNode.ChildNodes(i).InnerText.ToString
                            Case "link"
                                sub_link(max) = myXmlNode.ChildNodes(i).InnerText
                            Case "description"
                                sub_text(max) = delete_tags(myXmlNode.ChildNodes(i).InnerText)
                        End Select
                    Next
                End If
                myXmlNode = myXmlNode.NextSibling
            End While




            ' Limit example: with 5 items, maxcount 3 gives max 2 and entries 0 to 2, while
            ' maxcount 10 gives max 9, which Math.Min cuts back to 4.
            If Me.maxcount = 0 Then
                max = sub_text.Length - 1
            Else
                max = Me.maxcount - 1
            End If

            For j = 0 To Math.Min(max, sub_text.Length - 1)
                ' Splitting on CR isolates the first line of the description. When that line
                ' equals the title, the title is left out so it is not written twice.
                Dim kaigyou() As String = sub_text(j).Split(Chr(13))
                myStr = sub_title(j) & vbCrLf
                If Not kaigyou(0) Is Nothing Then
                    If sub_title(j) = kaigyou(0) Then
                        myStr = ""
                    End If
                End If
                out_text += myStr & sub_text(j) & vbCrLf

            Next

        End If

    End Sub
End Class

Module app_rss
    ''' <summary>
    ''' Every downloadmediaload call shares this client, so only one download runs at a time.
    ''' </summary>
    Private myWebClient As New Net.WebClient()
    Public myRSS_READR As New RSS_url
    Public RSS_count As Integer = 0
    Public RSS_listcount As Integer = 0
    Public RSS_timer_int_time As Integer = 10000
    Public Sub readingRSS(ByVal myurl As String)
        myRSS_READR = New RSS_url
        myRSS_READR.url = myurl

        ' Each CRLF in a description becomes a full-width space only after load has built
        ' out_text, so out_text keeps the original line breaks.
        myRSS_READR.load()
        For i = 0 To myRSS_READR.sub_title.Length - 1
            myRSS_READR.sub_text(i) = myRSS_READR.sub_text(i).Replace(vbCrLf, "　")
            Console.WriteLine(myRSS_READR.sub_title(i))

        Next
        RSS_count = 0
    End Sub
    '**************************************************************************************
    'XMLのロード()
    '**************************************************************************************
    Public Function loadXML(ByVal myurl As String) As XmlNode
        Dim docXML As New XmlDocument
        ' With no resolver set, external DTDs and entities referenced by the feed are not fetched.
        docXML.XmlResolver = Nothing
        Try
            docXML.Load(myurl)
            Console.WriteLine("XMLの読み込み完了")
            Return docXML.DocumentElement

        Catch ex As Exception
            Console.WriteLine(myurl & ": " & ex.Message)
            ' The error is only logged. RSS_url.load treats a Nothing result as an empty feed.
            Return docXML.DocumentElement
        End Try
    End Function

    '**************************************************************************************
    'ファイルのダウンロード()
    '**************************************************************************************
    Public Sub downloadmediaload(ByVal uri As String, ByVal mypath As String)
        Try
            ' A malformed uri throws here and is caught below with the same cancel message as
            ' other failures.
            Dim mediaUri As New Uri(uri)
            ' If a download is already running, the request is dropped without notice. Errors
            ' during the transfer itself surface through the client's completion event, not
            ' through this Catch.
            If myWebClient.IsBusy = False Then myWebClient.DownloadFileAsync(mediaUri, mypath)

        Catch ex As Exception
            Console.WriteLine(mypath & "ダウンロードがキャンセルされました。")
        End Try

    End Sub

    Public Function str_htmldecode(ByVal str As String) As String
        ' Only these four named entities are decoded; numeric references stay as they are. "&amp;"
        ' goes last, so "&amp;lt;" gives "&lt;".
        '"を文字参照
        str = str.Replace("&quot;", """")
        '<を文字参照
        str = str.Replace("&lt;", "<")
        '>を文字参照
        str = str.Replace("&gt;", ">")
        str = str.Replace("&amp;", "&")
        Return str
    End Function

    '&を文字参照

    Public Function delete_tags(ByVal mystr As String) As String
        Dim index As Integer = 0
        Dim mytagIndex As Integer
        Dim mytagIndexend As Integer
        Dim tempStr As String
        Dim myreturn As String
        ' Tags are found in the untouched input but removed from the copy, and Replace removes
        ' every copy of a tag at once, so a<b>x</b><br>y gives ax<br>y. Only an exact <br>, in any
        ' letter case, survives; <br/> is removed.
        myreturn = mystr
        Do Until mytagIndex = -1
            mytagIndex = mystr.IndexOf("<", index)
            If mytagIndex = -1 Then Exit Do
            ' A < with no > after it ends the scan and leaves the rest untouched. A stray < in
            ' plain text pairs with the next >, so 1 < 2 <i>x gives 1 x.
            mytagIndexend = mystr.IndexOf(">", mytagIndex + 1)
            If mytagIndexend = -1 Then Exit Do
            tempStr = mystr.Substring(mytagIndex, mytagIndexend - mytagIndex + 1)
            If tempStr.ToLower <> "<br>" Then
                myreturn = myreturn.Replace(tempStr, "")
            End If
            index = mytagIndexend + 1
        Loop
        Return myreturn
    End Function
    Public Function media_tag_search(ByVal str As String, ByVal myelement As String) As String
        'タグを検索
        Dim num As Integer
        Dim num_end As Integer
        Dim elmstarttag As String
        Dim temp As Integer
        Dim tag_end As Integer
        Dim backstr As String

        backstr = str
        elmstarttag = "<enclosure"
        num = str.IndexOf(elmstarttag)
        If num = -1 Then Return ""
        temp = num + 1 + elmstarttag.Length
        num_end = str.IndexOf(">", temp + 1)
        If num_end = -1 Then Return ""
        str = str.Substring(num, num_end - num + 1)
        tag_end = num_end

        num = str.IndexOf(myelement)
        If num = -1 Then Return ""

        num = num + 1 + myelement.Length
        num_end = str.IndexOf(Chr(34), num + 1)
        If num_end = -1 Then Return ""

        str = str.Substring(num, num_end - num)
        ' An empty first value is returned as it is, without looking at a second enclosure.
        If str <> "" Then
            ' When the first value names no mp3, mp4 or m4v file, only the next enclosure is
            ' tried. If there is none the result is empty; if it lacks the attribute, the first
            ' value is kept. The second value is returned without an extension check.
            If str.ToLower.IndexOf(".mp3") = -1 And str.ToLower.IndexOf(".mp4") = -1 And str.ToLower.IndexOf(".m4v") = -1 Then
                num = backstr.IndexOf(elmstarttag, tag_end)
                If num = -1 Then Return ""
                temp = num + 1 + elmstarttag.Length
                num_end = backstr.IndexOf(">", temp + 1)
                If num_end = -1 Then Return ""
                backstr = backstr.Substring(num, num_end - num + 1)
                num = backstr.IndexOf(myelement)
                If num <> -1 Then
                    num = num + 1 + myelement.Length
                    num_end = backstr.IndexOf(Chr(34), num + 1)
                    If num_end <> -1 Then
                        str = backstr.Substring(num, num_end - num)

                    End If
                End If
            End If

        End If

        Return str
    End Function
    ''' <summary>
    ''' Runs the same search as media_tag_search, but falls back to the second enclosure when the
    ''' value holds neither audio nor video, as in a MIME type. For example, type= on an image/jpeg
    ''' enclosure followed by an audio/mpeg one gives audio/mpeg.
    ''' </summary>
    Public Function media_tag_search_type(ByVal str As String, ByVal myelement As String) As String
        'タグを検索
        Dim num As Integer
        Dim num_end As Integer
        Dim elmstarttag As String
        Dim temp As Integer
        Dim tag_end As Integer
        Dim backstr As String

        backstr = str
        elmstarttag = "<enclosure"
        num = str.IndexOf(elmstarttag)
        If num = -1 Then Return ""
        temp = num + 1 + elmstarttag.Length
        num_end = str.IndexOf(">", temp + 1)
        If num_end = -1 Then Return ""
        str = str.Substring(num, num_end - num + 1)
        tag_end = num_end

        num = str.IndexOf(myelement)
        If num = -1 Then Return ""

        num = num + 1 + myelement.Length
        num_end = str.IndexOf(Chr(34), num + 1)
        If num_end = -1 Then Return ""

        str = str.Substring(num, num_end - num)
        If str <> "" Then
            If str.ToLower.IndexOf("audio") = -1 And str.ToLower.IndexOf("video") = -1 Then
                num = backstr.IndexOf(elmstarttag, tag_end)
                If num = -1 Then Return ""
                temp = num + 1 + elmstarttag.Length
                num_end = backstr.IndexOf(">", temp + 1)
                If num_end = -1 Then Return ""
                backstr = backstr.Substring(num, num_end - num + 1)
                num = backstr.IndexOf(myelement)
                If num <> -1 Then
                    num = num + 1 + myelement.Length
                    num_end = backstr.IndexOf(Chr(34), num + 1)
                    If num_end <> -1 Then
                        str = backstr.Substring(num, num_end - num)

                    End If
                End If
            End If

        End If

        Return str
    End Function

End Module
