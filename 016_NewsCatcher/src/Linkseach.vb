' Turns the address of a video page into a direct address for its FLV file, and builds a named
' entry for a search address. reLoad_Flv tests the address against a fixed sequence of host
' prefixes, and the first branch that matches returns from within. Some branches rewrite the
' address by string replacement alone. Others download the page or an API reply with
' CatchPlugin.SheradCmd, cut a value out from between marker strings, and treat an empty result as
' not found. YoutubeKeyGetcmd separately downloads a page and packages its title and address.
Imports System.Xml

Module Linkseach
    ''' <summary>
    ''' Bound to the form's url_bt label when the module is initialised. The YouTube failure path
    ''' and the final fallthrough write status text into it, so the form must exist before
    ''' reLoad_Flv runs.
    ''' </summary>
    Dim msg_tb As Label = mainWin.url_bt
    Public Function reLoad_Flv(ByVal myurl As String) As String
        '*****************************YoutubeFLV*********************************************
        If myurl.IndexOf("http://www.youtube.com/watch?v") > -1 Then

            Dim sebun, mypage, flvurl As String
            Dim mytitle As String

            Dim sc As New CatchPlugin.SheradCmd
            mypage = sc.load_text(myurl, "UTF-8")
            mytitle = sc.SepSering(mypage, "<title>", "</title>")

            ' The video parameters come from the query of the fullscreen link. If that marker is
            ' absent, the player embed call is tried next, and failure is reported only when both
            ' give empty text.
            flvurl = sc.SepSering(mypage, "/watch_fullscreen?", "&fs=")

            If flvurl = "" Then
                flvurl = sc.SepSering(mypage, "new SWFObject(""/player2.swf?hl=en&", """")
                If flvurl = "" Then
                    msg_tb.Text = "Youtubeに接続できません"
                    Return False
                End If
            End If

            sebun = "http://www.youtube.com/get_video?" & flvurl
            Console.WriteLine(sebun)
            Return sebun
        End If
        '*****************************VideoGoogleFLV*********************************************
        If myurl.IndexOf("http://video.google.com/") > -1 Then

            Dim sc As New CatchPlugin.SheradCmd
            Dim docid, flvurl As String
            docid = sc.SepSering(myurl, "docid=", "&")
            docid = "http://video.google.com/videoplay?" & docid
            flvurl = "http://video.google.com/videofile/.flv?" & myurl.Replace("http://video.google.com/videoplay?", "") & "&itag=5"
            Return flvurl
        End If

        '*****************************VideoGoogleFLV*********************************************
        If myurl.IndexOf("videoplay?docid") > -1 Then

            Dim sc As New CatchPlugin.SheradCmd
            Dim docid, flvurl As String
            docid = sc.SepSering_end(myurl, "http://video.google.com/videoplay?")
            docid = "http://video.google.com/videoplay?" & docid
            flvurl = "http://video.google.com/videofile/.flv?" & myurl.Replace("http://video.google.com/videoplay?", "") & "&itag=5"
            Return flvurl
        End If

        '*****************************AmebaFLV *********************************************
        If myurl.IndexOf("http://vision.ameba.jp/watch.do?") = 0 Then

            Dim docid, mypage, flvurl As String
            Dim sc As New CatchPlugin.SheradCmd

            docid = sc.SepSering_end(myurl, "http://vision.ameba.jp/watch.do?movie=")
            docid = "http://vision.ameba.jp/api/get/detailMovie.do?movie=" & docid
            mypage = sc.load_text(docid, "UTF-8")
            flvurl = sc.SepSering(mypage, "<imageUrlLarge>http://visionimg.ameba.jp/jpg/", "_4.jpg</imageUrlLarge>")
            If flvurl <> "" Then
                flvurl = "http://visionmovie.ameba.jp/flv/" & flvurl & ".flv"
                Console.WriteLine(flvurl)
                Return flvurl
            Else
                Return ""
            End If

        End If
        '*****************************ifilm *********************************************
        'ifilm: http://www.ifilm.com/video/798304
        '   com/video/フォルダ : *url* から取得
        '   com/ifilmdetail/フォルダ : *indirectUrl* から取得

        If myurl.IndexOf("http://www.ifilm.com/video/") = 0 _
        Or myurl.IndexOf("http://www.ifilm.com/ifilmdetail/") = 0 Then

            Dim docid, mypage, url6, url8, flvurl As String
            Dim sc As New CatchPlugin.SheradCmd

            docid = ""
            mypage = sc.load_text(myurl, "UTF-8")

            ' Pages carrying an *indirectUrl* entry need a second download, because that reply's
            ' body is itself the FLV address. Other pages give the address directly in their *url*
            ' entry.
            If mypage.IndexOf("*indirectUrl*") > -1 Then

                url8 = sc.SepSering(mypage, "*indirectUrl* : *", "*,")
                ' In the extracted value, $ stands where & is needed, so it is replaced before the
                ' request is made.
                url8 = url8.Replace("$", "&")
                flvurl = sc.load_text(url8, "UTF-8")
                Console.WriteLine(flvurl)
                If flvurl <> "" Then
                    Return flvurl
                Else
                    Return ""
                End If
            Else
                url6 = sc.SepSering(mypage, "*url* : *http://", "*,")
                ' Only $h= is turned back into &h=. The start marker cuts off the scheme, which is
                ' added back when the address is built.
                url6 = url6.Replace("$h=", "&h=")
                If url6 <> "" Then
                    flvurl = "http://" & url6
                    Console.WriteLine(flvurl)
                    Return flvurl
                Else
                    Return ""
                End If

            End If
        End If

        '*****************************ebitv *********************************************
        '"http://www.ebitv.jp/video.php?id=2D02054010910890B87295"
        '"http://www.ebitv.jp/output_flv.php?video_id=2D02054010910890B87295&BINARY=1"
        '
        If myurl.IndexOf("http://www.ebitv.jp/video.php?id=") = 0 Then

            Dim url8 As String
            Dim sc As New CatchPlugin.SheradCmd

            ' The id is kept and only the script name and parameter change, e.g. video.php?id=ABC
            ' becomes output_flv.php?video_id=ABC&BINARY=1.
            url8 = myurl.Replace("http://www.ebitv.jp/video.php?id=", "http://www.ebitv.jp/output_flv.php?video_id=") & "&BINARY=1"
            ' Assigning to the function name and then using Exit Function returns that value, the
            ' same as Return.
            reLoad_Flv = url8
            Console.WriteLine(reLoad_Flv)
            Exit Function

        End If

        '*****************************watchme.tv *********************************************
        'http://www.watchme.tv/v/?mid=1332
        'http://www.watchme.tv/mainfolder32/movie.flv

        If myurl.IndexOf("http://www.watchme.tv/v/?mid=") = 0 Then

            Dim docid, mypage, url8, flvurl As String
            Dim sc As New CatchPlugin.SheradCmd

            docid = ""
            mypage = sc.load_text(myurl, "UTF-8")
            url8 = sc.SepSering(mypage, "bbsXml =""", "/bbs.xml?")
            If url8 <> "" Then
                flvurl = "http://www.watchme.tv/" & url8 & "/movie.flv"
                Console.WriteLine(flvurl)
                Return flvurl
            Else
                Return ""
            End If
        End If

        '*****************************peevee.tv *********************************************
        If myurl.IndexOf("http://peevee.tv/viewvideo.jspx?Movie=") = 0 Then

            Dim flvurl As String
            Dim sc As New CatchPlugin.SheradCmd

            flvurl = myurl.Replace("http://peevee.tv/viewvideo.jspx?Movie=", "http://peevee.tv/userdir/")
            reLoad_Flv = flvurl
            Console.WriteLine(flvurl)
            Exit Function

        End If

        '*****************************photozou.jp *********************************************
        If myurl.IndexOf("http://photozou.jp/photo/show/") = 0 Then

            Dim docid, mypage, flvurl As String
            Dim sc As New CatchPlugin.SheradCmd

            docid = ""
            mypage = sc.load_text(myurl, "UTF-8")
            ' The url variable passed to the page's Flash object is used verbatim as the FLV
            ' address.
            flvurl = sc.SepSering(mypage, "so.addVariable('url', '", "');")

            If flvurl <> "" Then
                reLoad_Flv = flvurl
                Console.WriteLine(reLoad_Flv)
                Exit Function
            Else
                Return ""
            End If
        End If

        '*****************************dailymotion.com *********************************************
        If myurl.IndexOf("http://www.dailymotion.com/") = 0 Then

            Dim docid, mypage, flvurl As String
            Dim sc As New CatchPlugin.SheradCmd

            docid = ""
            mypage = sc.load_text(myurl, "UTF-8")
            ' Three marker forms are tried in turn: url8, then url on so1, then any addVariable
            ' url call. Each result is decoded only for %3F, %3D, %26, %3A and %2F, so any other
            ' percent escape stays encoded.
            flvurl = sc.SepSering(mypage, "so1.addVariable(""url8"", """, """);").Replace("%3F", "?").Replace("%3D", "=").Replace("%26", "&").Replace("%3A", ":").Replace("%2F", "/").Replace("%3A", ":")
            If flvurl = "" Then
                flvurl = sc.SepSering(mypage, "so1.addVariable(""url"", """, """);").Replace("%3F", "?").Replace("%3D", "=").Replace("%26", "&").Replace("%3A", ":").Replace("%2F", "/").Replace("%3A", ":")
            End If
            If flvurl = "" Then
                flvurl = sc.SepSering(mypage, "addVariable(""url"", """, """);").Replace("%3F", "?").Replace("%3D", "=").Replace("%26", "&").Replace("%3A", ":").Replace("%2F", "/").Replace("%3A", ":")
            End If

            Console.WriteLine(flvurl)

            If flvurl <> "" Then
                reLoad_Flv = flvurl
                Console.WriteLine(reLoad_Flv)
                Exit Function
            Else
                Return ""
            End If
        End If

        '*****************************grouper.com *********************************************
        'http://grouper.com/video/MediaDetails.aspx?id=15221
        If myurl.IndexOf("http://grouper.com/video/MediaDetails.aspx?id=") = 0 Then

            Dim docid, mypage, flvurl As String
            Dim sc As New CatchPlugin.SheradCmd

            docid = ""
            mypage = sc.load_text(myurl, "UTF-8")
            ' The flvURL value runs up to the next & and is returned without any decoding.
            flvurl = sc.SepSering(mypage, "flvURL=", "&")
            If flvurl <> "" Then
                reLoad_Flv = flvurl
                Console.WriteLine(reLoad_Flv)
                Exit Function
            Else
                Return ""
            End If
        End If


        '*****************************eyevio.jp *********************************************
        'http://eyevio.jp/movie/2808096
        'http://eyevio.jp/data/ip/2812083/2812083.flv

        If myurl.IndexOf("http://eyevio.jp/") = 0 Then

            Dim mypage, docid, flvurl, urlString As String
            Dim sc As New CatchPlugin.SheradCmd
            flvurl = ""
            urlString = ""
            docid = ""
            ' Only /movie/ addresses are handled. The id after /movie/, e.g. 2808096, is sent to
            ' the flvurl API, and the text after value= in its reply is returned.
            If myurl.IndexOf("/movie/") > -1 Then

                docid = sc.SepSering_end(myurl, "/movie/")
                mypage = sc.load_text("http://eyevio.jp/api/flash/flvurl.do?movieId=" & docid, "UTF-8")
                urlString = sc.SepSering_end(mypage, "value=")
                Console.WriteLine(urlString)
                Return urlString
            Else
                Return ""
            End If

        End If

        '*****************************MSNflv *********************************************
        'http://soapbox.msn.com/video.aspx?vid=37CCFB44-929A-4410-9617-5BC5804B8184,23
        'http://soapbox.msn.com/StreamingUrl.aspx?vid=37CCFB44-929A-4410-9617-5BC5804B8184&t=.flv

        If myurl.IndexOf("http://soapbox.msn.com/video.aspx?vid=") = 0 Then

            Dim docid, url9 As String
            Dim sc As New CatchPlugin.SheradCmd

            url9 = ""
            ' The id ends at a comma when one follows it, so vid=X,23 yields X. Without a comma,
            ' the code falls back to SepSering_end after vid=.
            docid = sc.SepSering(myurl, "vid=", ",")
            If docid = "" Then docid = sc.SepSering_end(myurl, "vid=")
            If docid <> "" Then
                url9 = "http://soapbox.msn.com/StreamingUrl.aspx?vid=" & docid & "&t=.flv"
                Return url9
            Else
                Return ""
            End If

        End If

        '*****************************Veohflv *********************************************
        'http://www.veoh.com/videos/997260
        'http://www.veoh.com/rest/video/997260/details

        If myurl.IndexOf("http://www.veoh.com/videos/") = 0 Or myurl.IndexOf("http://www.veoh.com/videoDetails.html?v=") = 0 Then

            Dim docid, mypage, url8 As String
            Dim sc As New CatchPlugin.SheradCmd
            url8 = ""
            docid = ""
            ' The videoDetails form is rewritten into the /videos/ form first, so one extraction
            ' handles both. For example, videoDetails.html?v=997260 becomes /videos/997260 and the
            ' id 997260 is taken, with any trailing query cut at ?.
            myurl = myurl.Replace("http://www.veoh.com/videoDetails.html?v=", "http://www.veoh.com/videos/")
            If myurl.IndexOf("?") > -1 Then
                docid = sc.SepSering(myurl, "/videos/", "?")
            Else
                docid = sc.SepSering_end(myurl, "/videos/")
            End If
            Console.WriteLine(docid)
            If docid <> "" Then
                mypage = sc.load_text("http://www.veoh.com/rest/video/" & docid & "/details", "UTF-8")
                ' The value is cut at the end of its line (vbCr) rather than at its closing quote,
                ' so quotes are stripped afterwards. What remains is returned as the FLV address.
                docid = sc.SepSering(mypage, "fullPreviewHashPath=""", vbCr)
                docid = docid.Replace("""", "")
                Console.WriteLine(docid)
                If docid <> "" Then
                    Return docid
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End If

        ' Every address that matched no branch ends here. The label shows a connection-failure
        ' message, and the empty string signals failure to the caller.
        msg_tb.Text = "接続できません"
        Return ""
    End Function

    ''' <summary>
    ''' Builds an entry for a search address. The page is fetched as UTF-8 and its title tag text
    ''' becomes the name. The address is kept unchanged and the type is fixed to FLV, with no check
    ''' on the download or the title.
    ''' </summary>
    Public Function YoutubeKeyGetcmd(ByVal serchUrl As String) As nameAndUrl
        Dim mypage As String
        Dim mytitle As String

        Dim mynua As New nameAndUrl
        Dim sc As CatchPlugin.SheradCmd
        sc = New CatchPlugin.SheradCmd

        mypage = sc.load_text(serchUrl, "UTF-8")
        mytitle = sc.SepSering(mypage, "<title>", "</title>")

        mynua.myUrl = serchUrl
        mynua.myName = mytitle
        mynua.myType = "FLV"

        Return mynua
    End Function
End Module
