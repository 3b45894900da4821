' Builds an HTML page that embeds a Flash movie player and drives it by navigating the shared
' WebBrowser to javascript: URLs that call the script functions defined in that page. It also
' turns a page or media URL into playlist entries. It matches the URL against known host patterns,
' downloads pages to pull out titles, and as a last resort scans a page's links and embedded .asx
' references. Each entry is appended to the parallel arrays of the shared returnData in
' saveFlv/NowData, and its name goes into mainWin.ListBox1. A borderless progress form shows
' during scans, and pressing Escape clears msgFormActive, which the scan loops poll. The page from
' MakeFlvHtml must already be loaded in Wbbr before the play, pause or volume calls, since they
' only invoke its functions.
Imports System.Windows.Forms
Imports System.Net
Imports System.IO
Imports System.Text
Imports CatchPlugin
Module youtubeModule

    ''' <summary>
    ''' Module fields are initialised once, on first use of the module, so Wbbr and msg_tb keep
    ''' pointing at the controls mainWin held at that moment.
    ''' </summary>
    Dim Wbbr As WebBrowser = mainWin.Webbr
    Dim msg_tb As Label = mainWin.url_bt
    Dim YoutubeArry() As String
    Dim youtubeUrl As String
    ''' <summary>
    ''' Fixed from the working directory at first use; a later change of working directory does not
    ''' move the player path.
    ''' </summary>
    Dim SwfPath As String = Directory.GetCurrentDirectory & "\flvplayer.swf"
    ''' <summary>
    ''' Returns the full player page as one string. The script block defines cmdAudio, cmdFLVCont
    ''' and cmdFLV, which call SetVariable on the element named 'myswf'. cmdFLV also sets
    ''' document.title to 'start', so the host can see the page title change from 'Stop' when
    ''' playback is requested. The object and embed sizes come from the shared window-size settings.
    ''' </summary>
    Public Function MakeFlvHtml() As String
        Dim m_flv1 As String
        Dim m_flv2 As String
        Dim m_flv3 As String
        Dim m_flv4 As String
        Dim m_flv_w As Integer = 320
        Dim m_flv_h As Integer = 240
        Dim m_flv_track_name As String
        Dim m_flv_pass As String
        Dim m_flv_name As String
        Dim m_flv As String
        ' windowLarge picks midVideosize, otherwise normalVideosize; the 320x240 defaults are
        ' always overwritten by one of the two.
        If windowLarge = True Then
            m_flv_w = midVideosize.Width
            m_flv_h = midVideosize.Height
        Else
            m_flv_w = normalVideosize.Width
            m_flv_h = normalVideosize.Height

        End If
        m_flv1 = "<html><head><title>Stop</title><script language='JavaScript'>"
        m_flv2 = "function myFunc(){document.title='end'}" & vbCrLf
        m_flv3 = "function cmdAudio(vol){window.document['myswf'].SetVariable('audiolevel',vol)}" & vbCrLf
        m_flv4 = "function cmdFLVCont(cmd){window.document['myswf'].SetVariable('cmdMode',cmd)}" & vbCrLf
        m_flv_track_name = "function cmdFLV(cmd,fname){window.document['myswf'].SetVariable('cmdMode',cmd);" & _
            "window.document['myswf'].SetVariable('fName',fname);document.title='start'}" & vbCrLf
        m_flv_pass = "</script></head><body leftmargin=0 marginheight=0 marginwidth=0 topmargin=0 bgcolor=black>"
        ' Both the object (id) and the embed (name) carry 'myswf', so window.document['myswf'] in
        ' the script functions finds the player whichever element the browser uses.
        m_flv_name = m_flv_pass & _
                    "<OBJECT classid='clsid:D27CDB6E-AE6D-11cf-96B8-444553540000' WIDTH='" & m_flv_w & _
                   "' height='" & m_flv_h & "' id='myswf'>"
        m_flv_name = m_flv_name & "<param name='allowFullScreen' value='true'>"
        ' SwfPath is inserted inside single-quoted attributes without escaping, so the working
        ' directory path must not contain a single quote.
        m_flv_name = m_flv_name & "<PARAM NAME=movie VALUE='" & SwfPath
        m_flv = m_flv_name & _
                    "'><embed src='" & SwfPath & " ' name ='myswf' type='application/x-shockwave-flash' swLiveConnect='true' width='" & m_flv_w & _
                  "' height='" & m_flv_h & "' allowScriptAccess='sameDomain' allowFullScreen='true' FlashVars=' '></embed></object></body></html>"

        ' The order matters: the function strings go before m_flv, which begins by closing the
        ' script element and then opens the body.
        Return m_flv1 & m_flv2 & m_flv3 & m_flv4 & m_flv_track_name & m_flv
    End Function

    ''' <summary>
    ''' Creates a fresh mainWin.mform on every call, replacing the reference without disposing the
    ''' old form, so each call should be paired with MsgFormDispose before the next. The form is
    ''' only shown when mainWIndMode is 1 or 2; otherwise it is created and activated but stays
    ''' hidden.
    ''' </summary>
    Public Sub MsgFormMake(ByVal msgstr As String)
        mainWin.mform = New Form
        Dim msgLabel As Label = New Label
        mainWin.mform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        mainWin.mform.Height = 33
        mainWin.mform.Width = 400
        mainWin.mform.Text = "読み込み中"
        mainWin.mform.Opacity = 0.8
        msgLabel.BackColor = Color.Black
        msgLabel.ForeColor = Color.Cyan
        msgLabel.TextAlign = ContentAlignment.MiddleCenter
        msgLabel.Text = msgstr
        mainWin.mform.Controls.Add(msgLabel)
        msgLabel.Dock = DockStyle.Fill
        mainWin.mform.TopMost = True
        mainWin.mform.BringToFront()
        ' Escape only reaches mform_KeyUp while the form has focus, which is why Activate is
        ' called at the end.
        AddHandler mainWin.mform.KeyUp, AddressOf mform_KeyUp
        If mainWIndMode = 1 Or mainWIndMode = 2 Then
            mainWin.mform.Show()

            ' Centred over the main window: with mainWin.Left 100, Width 800 and the form width
            ' 400, Left becomes 100 + 400 - 200 = 300. Top sits below base_Pn_01 plus the caption
            ' and frame heights.
            mainWin.mform.Left = mainWin.Left + mainWin.Width / 2 - mainWin.mform.Width / 2
            mainWin.mform.Top = mainWin.Top + mainWin.base_Pn_01.Height + _
            SystemInformation.ToolWindowCaptionHeight + SystemInformation.FixedFrameBorderSize.Height
        End If
        ' Lets the new form paint before the caller starts long synchronous downloads on the UI
        ' thread.
        Application.DoEvents()
        mainWin.mform.Activate()

    End Sub
    ''' <summary>
    ''' Only clears msgFormActive; the scan loops in listAddCmd test that flag between links and
    ''' stop themselves.
    ''' </summary>
    Private Sub mform_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Console.WriteLine("ESCCCCC")
            msgFormActive = False
        End If

    End Sub
    ''' <summary>
    ''' Hides and disposes the current mform, then pumps messages so it disappears at once; it
    ''' assumes MsgFormMake has created a form.
    ''' </summary>
    Public Sub MsgFormDispose()
        mainWin.mform.Hide()
        mainWin.mform.Dispose()
        Application.DoEvents()
    End Sub
    'Flvプレイヤー制御'
    Public Sub Load_Flv(ByVal myname As String)
        Dim FLVUrl As String = ""
        ' A URL that contains ".flv" and no '?' is played as given, so "a.flv" goes straight
        ' through, while "a.flv?x=1" or a page URL is resolved by Linkseach.reLoad_Flv. An empty
        ' result leaves the player untouched.
        If myname.ToLower.IndexOf(".flv") > -1 And myname.ToLower.IndexOf("?") = -1 Then
            FLVUrl = myname
        Else
            FLVUrl = Linkseach.reLoad_Flv(myname)

        End If
        If FLVUrl = "" Then
        Else
            ' Backslashes are doubled before quotes are escaped; in the other order, the backslash
            ' added before each quote would itself be doubled. For example, it's becomes it\'s.
            ' The whole call is then percent-encoded so it survives as a URL, and navigating to
            ' javascript: runs it inside the loaded player page.
            Dim myscriptstr As String = "cmdFLV('play','" & FLVUrl.Replace("\", "\\").Replace("'", "\'") & "')"
            Wbbr.Url = New Uri("javascript:" & Uri.EscapeDataString(myscriptstr) & ";")

        End If

    End Sub
    Public Sub Load_Flvfile(ByVal myname As String)
        Dim FLVUrl As String = myname.Replace("\", "/")
        If FLVUrl = "" Then
            msg_tb.Text = "回線接続状況が悪いか、接続できません"
        Else
            Console.WriteLine(FLVUrl)
            Dim myscriptstr As String = "cmdFLV('play','file://" & FLVUrl.Replace("'", "\'") & "')"
            Wbbr.Url = New Uri("javascript:" & Uri.EscapeDataString(myscriptstr) & ";")

        End If

    End Sub
    Public Sub Flv_vol(ByVal vol As Integer)
        ' The integer is passed as a quoted string and handed unchanged to the player's audiolevel
        ' variable.
        Dim myscriptstr As String = "cmdAudio('" & vol & "')"
        Wbbr.Url = New Uri("javascript:" & Uri.EscapeDataString(myscriptstr) & ";")

    End Sub
    Public Sub Flv_play()
        ' play and pause both go through cmdFLVCont, which only sets cmdMode, so they act on
        ' whatever file the player last loaded.
        Dim myscriptstr As String = "cmdFLVCont('play')"
        Wbbr.Url = New Uri("javascript:" & Uri.EscapeDataString(myscriptstr) & ";")

    End Sub
    Public Sub Flv_pause()
        Dim myscriptstr As String = "cmdFLVCont('pause')"
        Wbbr.Url = New Uri("javascript:" & Uri.EscapeDataString(myscriptstr) & ";")

    End Sub

    ''' <summary>
    ''' Downloads the page as UTF-8, takes its title and the query text found between the fullscreen
    ''' marker and "&amp;fs=". If that is empty, it tries the text after the player2.swf marker. It
    ''' appends one FLV entry whose playable URL is get_video plus that query, keeping the page URL
    ''' as the second URL. It returns False, with a status message, when neither marker yields text.
    ''' </summary>
    Private Function YoutubeKeyGet(ByVal serchUrl As String)
        Dim sc As CatchPlugin.SheradCmd = New CatchPlugin.SheradCmd()
        Dim scriptText As String
        scriptText = sc.load_text(serchUrl, "UTF-8")
        Dim myTitle = sc.SepSering(scriptText, "<title>", "</title>")
        Dim myUrlKye As String = sc.SepSering(scriptText, "/watch_fullscreen?", "&fs=")
        If myUrlKye = "" Then
            myUrlKye = sc.SepSering(scriptText, "new SWFObject(""/player2.swf?hl=en&", """")
            If myUrlKye = "" Then
                msg_tb.Text = "Youtubeに接続できません"
                Return False
            End If
        End If

        Dim myflvUrl As String = "http://www.youtube.com/get_video?" & myUrlKye

        FlvlistmakeOne(myTitle, myflvUrl, serchUrl)

        Return True
    End Function
    ''' <summary>
    ''' Returns a record whose myName is "false" on every failure: an empty page, no onClick marker
    ''' in either quoting form, no title, or any exception. On success the name is the page title,
    ''' the URL is the text taken from the onClick call, and the type is "yah".
    ''' </summary>
    Private Function Yahoo_douga(ByVal myurl As String) As nameAndUrl

        Dim Catchplug As CatchPlugin.SheradCmd = New CatchPlugin.SheradCmd()
        Dim mydataCh As nameAndUrl = New nameAndUrl()
        mydataCh.myName = "false"
        mydataCh.myUrl = ""
        mydataCh.myType = ""

        Try
            Dim html As String
            html = Catchplug.load_text(myurl, "euc-jp")
            If html = "" Then
                Return mydataCh
            End If
            Dim winSetum As String = Catchplug.SepSering(html, "<a href=""#"" onClick=""wo(\'", "\');")
            If winSetum = "" Then
                winSetum = Catchplug.SepSering(html, "<a href=\""#\"" onClick=\""wo(", "');")
            End If
            If winSetum = "" Then
                Return mydataCh
            End If
            Dim nameStr As String = Catchplug.SepSering(html, "<title>", "</title>")
            If nameStr = "" Then
                Return mydataCh
            End If
            mydataCh.myName = nameStr
            mydataCh.myUrl = winSetum
            mydataCh.myType = "yah"
            Return mydataCh
        Catch er As Exception

        End Try
        Return mydataCh

    End Function
    ''' <summary>
    ''' Classifies one URL and returns a nameAndUrl. An empty myName means the URL was not
    ''' recognised. "false" means a recognised host failed (most branches return falseData).
    ''' Anything else is a usable entry. The Yahoo player-page and broadband branches return the
    ''' empty record on failure instead, so callers treat those as not recognised.
    ''' </summary>
    Private Function linkCheck(ByVal myUrl As String) As nameAndUrl
        Dim Catchplug As CatchPlugin.SheradCmd = New CatchPlugin.SheradCmd()
        Dim searchFlg As Boolean
        Dim youtubeUrl As String = ""
        Dim YouId As Integer = -1
        Dim myGetData As nameAndUrl = New nameAndUrl
        Dim falseData As nameAndUrl = New nameAndUrl
        Dim fileType As String
        Dim fileMyPath As String

        myGetData.myName = ""
        myGetData.myUrl = ""
        myGetData.myType = ""
        falseData.myName = "false"
        falseData.myUrl = ""
        falseData.myType = ""
        ' Decodes only these four escapes, so an embedded target such as "%3Fv%3Dabc" becomes
        ' "?v=abc" and can match the host tests below; other escapes stay encoded.
        myUrl = myUrl.Replace("%3F", "?").Replace("%3D", "=").Replace("%26", "&").Replace("%3A", ":")
        fileType = Path.GetExtension(myUrl).ToLower()
        fileMyPath = Path.GetFileNameWithoutExtension(myUrl).ToLower()
        searchFlg = False
        ' Any '?' disables the extension tables below, so "clip.wmv?id=1" is never taken as a
        ' plain media file even though its extension text ends in wmv.
        If myUrl.IndexOf("?") > -1 Then

            searchFlg = True

        End If
        If myUrl.IndexOf("http://srd.yahoo.co.jp/VID/") = 0 Then
            myUrl = Catchplug.SepSering_end(myUrl, "*-")

            If myUrl.IndexOf(".swf") > -1 Then
                Console.WriteLine("拡張子：" & myUrl)
                If myUrl.IndexOf("http://www.youtube.com/v/") = 0 Then
                    myUrl = myUrl.Replace("http://www.youtube.com/v/", "http://www.youtube.com/watch?v=")
                    myUrl = myUrl.Replace(".swf", "")
                End If
                If myUrl.IndexOf("http://youtube.com/v/") = 0 Then
                    myUrl = myUrl.Replace("http://youtube.com/v/", "http://www.youtube.com/watch?v=")
                    myUrl = myUrl.Replace(".swf", "")
                End If
                If myUrl.IndexOf("http://video.google.com/") = 0 Then
                    myUrl = "http://video.google.com/videoplay?docid=" & Catchplug.SepSering_end(myUrl, "docId=")

                End If
                If myUrl.IndexOf("http://www.veoh.com/") = 0 Then
                    myUrl = "http://www.veoh.com/videos/" & Catchplug.SepSering_end(myUrl, "permalinkId=")

                End If

            End If
            ' Returns here without trying the other patterns; a redirect to any other host
            ' continues with the rewritten URL.
            If myUrl.IndexOf("http://streaming.yahoo.co.jp/") = 0 Then
                Return Yahoo_douga(myUrl)
            End If

        End If

        'すでにファイル名のもの
        If searchFlg = False Then
            'Window Mdeia
            Dim i As Integer
            ' Tables are checked in the order WMkaku, QTkaku, ExtraKaku, and the first match wins.
            ' Entries are compared after a leading dot against the lower-cased extension, so they
            ' must be stored lower case without the dot. Windows Media and extra types keep the
            ' extension as myType, while every QuickTime match becomes "QT".
            For i = 0 To WMkaku.Length - 1
                If fileType = "." & WMkaku(i) Then
                    myGetData.myName = myUrl
                    myGetData.myUrl = myUrl
                    myGetData.myType = WMkaku(i)

                    Return myGetData
                End If
            Next
            'QuickTime
            Dim q As Integer
            For q = 0 To QTkaku.Length - 1
                If fileType = "." & QTkaku(q) Then
                    myGetData.myName = myUrl
                    myGetData.myUrl = myUrl
                    myGetData.myType = "QT"

                    Return myGetData
                End If
            Next
            Dim z As Integer
            For z = 0 To ExtraKaku.Length - 1
                If fileType = "." & ExtraKaku(z) Then
                    myGetData.myName = myUrl
                    myGetData.myUrl = myUrl
                    myGetData.myType = ExtraKaku(z)

                    Return myGetData
                End If
            Next

        End If

        ' Needs both a matching host form and one of the /c/, /p/ or /photo/ path parts; the bare
        ' streaming host alone falls through to the player-page test.
        If (myUrl.IndexOf("yahoo.co.jp/streaming/") > -1 Or myUrl.IndexOf("http://streaming.yahoo.co.jp/") = 0) And _
        (myUrl.IndexOf("/c/") > -1 Or myUrl.IndexOf("/p/") > -1 Or myUrl.IndexOf("/photo/") > -1) Then
            Return Yahoo_douga(myUrl)

        End If


        'Yahoo再生プレイヤー用のサーチ(Yahoo)
        If myUrl.IndexOf("http://player.streaming.yahoo.co.jp/player/player.html?") = 0 Then

            Try
                Dim html As String
                html = Catchplug.load_text(myUrl, "euc-jp")
                If html = "" Then

                    Return myGetData

                End If
                ' The title comes from a script assignment in the page, not from the title
                ' element, and is stored with a fixed prefix; an empty or missing value returns
                ' the not-recognised record.
                Dim nameStr As String = Catchplug.SepSering(html, "metaInfo['0']['contents_title']='", "';")
                If nameStr = "" Then

                    Return myGetData

                End If

                myGetData.myName = "Yahoo!動画 - " & nameStr
                myGetData.myUrl = myUrl

                myGetData.myType = "yah"

                Return myGetData

            Catch er As Exception
            End Try
            Return myGetData


        End If


        'WinXPmediaサーチ
        If myUrl.IndexOf("http://broadband.biglobe.ne.jp/index_program.html?") = 0 And myUrl.IndexOf("prog=") > -1 _
            And myUrl.IndexOf("&movieid=") > -1 Then

            Try
                Dim html As String
                ' The downloaded page is not read further; prog and movieid are taken from the URL
                ' and only decide whether the fixed-name entry is returned.
                html = Catchplug.load_text(myUrl, "shift_jis")
                Dim setumei As String = Catchplug.SepSering(myUrl, "prog=", "&")
                Dim webId As String = Catchplug.SepSering(myUrl, "movieid=", "&")
                If setumei = "" Or webId = "" Then

                    Return myGetData

                End If
                myGetData.myName = "BIGLOBEストリーム - "

                myGetData.myUrl = myUrl

                myGetData.myType = "big"

                Return myGetData

            Catch er As Exception
            End Try
            Return myGetData


        End If
        'google検索の古いURL
        If myUrl.IndexOf("http://video.google.com/url?") > -1 Then
            Console.WriteLine("1*****************" & myUrl)
            ' The docid value is rebuilt into a videoplay page URL. When that page contains the
            ' result-title marker, myUrl is replaced by the text in the title, which can then
            ' match the watch tests below. Otherwise myUrl is unchanged and later reaches the
            ' video.google.com/url branch.
            Dim srearchurl As String = Catchplug.SepSering(myUrl, "docid=", "&")
            srearchurl = "http://video.google.com/videoplay?docid=" & srearchurl
            Console.WriteLine("2*****************" & srearchurl)
            Try
                Dim html As String
                html = Catchplug.load_text(srearchurl, "UTF-8")
                If html.IndexOf("Google Video result for  ") > -1 Then
                    myUrl = Catchplug.SepSering(html, "Google Video result for  ", "  </title>")
                    Console.WriteLine("3*****************" & myUrl)
                End If
            Catch er As Exception
            End Try

        End If

        ' A URL that starts with the watch prefix is cut at the first '&', so watch?v=abc&x=1
        ' becomes watch?v=abc; a wrapped one is cut after "url=" in the same way.
        If myUrl.IndexOf("http://www.youtube.com/watch?v") = 0 Then
            If myUrl.IndexOf("&") > -1 Then
                myUrl = myUrl.Substring(0, myUrl.IndexOf("&"))
            End If
            Console.WriteLine("ダイレクトURL：" & myUrl)
            YouId = 1
            youtubeUrl = myUrl
            ' The watch URL is resolved by Linkseach.YoutubeKeyGetcmd; a result with an empty name
            ' is turned into falseData, so the caller reports failure instead of scanning the
            ' page.
            Dim addYoutube As nameAndUrl = Linkseach.YoutubeKeyGetcmd(youtubeUrl)
            If addYoutube.myName <> "" Then
                Return addYoutube
            Else
                Return falseData

            End If

        ElseIf myUrl.IndexOf("http://www.youtube.com/watch?v") > 0 Then
            youtubeUrl = Catchplug.SepSering(myUrl, "url=", "&")
            ' Fallback chain: if nothing is found between "url=" and "&", or the result equals the
            ' input, the text after "url=" is tried; if that is also empty, the whole URL is used.
            If youtubeUrl = "" Then youtubeUrl = myUrl
            If youtubeUrl = myUrl Then youtubeUrl = Catchplug.SepSering_end(myUrl, "url=")
            If youtubeUrl = "" Then youtubeUrl = myUrl
            YouId = 1
            Dim addYoutube As nameAndUrl = Linkseach.YoutubeKeyGetcmd(youtubeUrl)
            If addYoutube.myName <> "" Then
                Return addYoutube
            Else
                Return falseData

            End If

        ElseIf myUrl.IndexOf("http://www.retro-tube.com/detail.cgi?movieid=") > -1 Then
            ' These branches only lift a video id out of a third-party URL and rebuild a standard
            ' watch URL from it before the same lookup.
            youtubeUrl = "http://www.youtube.com/watch?v=" & Catchplug.SepSering(myUrl, "movieid=", "&")

            YouId = 2
            Dim addYoutube As nameAndUrl = Linkseach.YoutubeKeyGetcmd(youtubeUrl)
            If addYoutube.myName <> "" Then
                Return addYoutube
            Else
                Return falseData

            End If

        ElseIf myUrl.IndexOf("http://www.mocovideo.jp/movie_detail.php?KEY=") > -1 Then
            youtubeUrl = "http://www.youtube.com/watch?v=" & Catchplug.SepSering_end(myUrl, "KEY=")

            YouId = 2
            Dim addYoutube As nameAndUrl = Linkseach.YoutubeKeyGetcmd(youtubeUrl)
            If addYoutube.myName <> "" Then
                Return addYoutube
            Else
                Return falseData

            End If

        ElseIf myUrl.IndexOf("http://www.mocovideo.jp/movie_detail.php?") > -1 Then
            ' Catches the same page when KEY is not the first parameter; the id is still taken
            ' from after "KEY=".
            youtubeUrl = "http://www.youtube.com/watch?v=" & Catchplug.SepSering_end(myUrl, "KEY=")

            YouId = 2
            Dim addYoutube As nameAndUrl = Linkseach.YoutubeKeyGetcmd(youtubeUrl)
            If addYoutube.myName <> "" Then
                Return addYoutube
            Else
                Return falseData

            End If

        ElseIf myUrl.IndexOf("http://labs.my-tube.mobi/search/view.php?id=") > -1 And myUrl.IndexOf("vsid=") = -1 Then
            ' URLs that carry vsid= are excluded here and fall through to the later branches.
            youtubeUrl = "http://www.youtube.com/watch?v=" & Catchplug.SepSering(myUrl, "id=", "&")

            YouId = 3
            Dim addYoutube As nameAndUrl = Linkseach.YoutubeKeyGetcmd(youtubeUrl)
            If addYoutube.myName <> "" Then
                Return addYoutube
            Else
                Return falseData

            End If
        ElseIf myUrl.IndexOf("http://youtubech.com/test/read.cgi/") > -1 Then
            youtubeUrl = "http://www.youtube.com/watch?v=" & Catchplug.SepSering(myUrl, "/read.cgi/", "/tag")
            YouId = 4
            Dim addYoutube As nameAndUrl = Linkseach.YoutubeKeyGetcmd(youtubeUrl)
            If addYoutube.myName <> "" Then
                Return addYoutube
            Else
                Return falseData

            End If

        ElseIf myUrl.IndexOf("http://video.google.com/url") > -1 Then
            ' For these pages the entry keeps the videoplay page URL as myUrl, and the name is the
            ' title attribute of the title div; a missing title returns falseData.
            youtubeUrl = Catchplug.SepSering(myUrl, "docid=", "&")
            youtubeUrl = "http://video.google.com/videoplay?docid=" & youtubeUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<div class=""title"" title=""", """>")
            If myTitle = "" Then Return falseData
            Dim flvUrl As String = "http://video.google.com/videofile/.flv?" & youtubeUrl.Replace("http://video.google.com/videoplay?", "") & "&itag=5"

            myGetData.myName = myTitle
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData


        ElseIf myUrl.IndexOf("videoplay?docid") > -1 Then
            ' Keeps the query up to the first '&', or to the end when there is none, so extra
            ' parameters are dropped from the stored page URL.
            youtubeUrl = Catchplug.SepSering(myUrl, "http://video.google.com/videoplay?", "&")

            If youtubeUrl = "" Then youtubeUrl = Catchplug.SepSering_end(myUrl, "http://video.google.com/videoplay?")

            youtubeUrl = "http://video.google.com/videoplay?" & youtubeUrl
            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<div class=""title"" title=""", """>")
            If myTitle = "" Then Return falseData
            Dim flvUrl As String = "http://video.google.com/videofile/.flv?" & youtubeUrl.Replace("http://video.google.com/videoplay?", "") & "&itag=5"

            myGetData.myName = myTitle
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData

        ElseIf myUrl.IndexOf("http://vision.ameba.jp/watch.do?") = 0 Then 'Ameba
            ' Rebuilds the page URL from the movie parameter alone, dropping any other parameters,
            ' then strips the site suffix from the title.
            youtubeUrl = Catchplug.SepSering(myUrl, "http://vision.ameba.jp/watch.do?movie=", "&")
            If youtubeUrl = "" Then youtubeUrl = Catchplug.SepSering_end(myUrl, "http://vision.ameba.jp/watch.do?movie=")
            youtubeUrl = "http://vision.ameba.jp/watch.do?movie=" & youtubeUrl
            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle As String = Catchplug.SepSering(html, "<title>", "</title>")
            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle.Replace("みんなでつくるネットTV｜AmebaVision", "")
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData

        ElseIf myUrl.IndexOf("http://www.ifilm.com/video/") = 0 Or _
        myUrl.IndexOf("http://www.ifilm.com/ifilmdetail/") = 0 Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            ' These titles can span lines, so tabs, CR and LF are removed before the name is
            ' stored.
            Dim myTitle As String = Catchplug.SepSering(html, "<title>", "</title>").Replace(vbTab, "")

            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle.Replace(vbCrLf, "").Replace(vbLf, "").Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbTab, "")
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData

        ElseIf myUrl.IndexOf("http://www.ebitv.jp/video.php?id=") = 0 Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "euc-jp")
            Dim myTitle = Catchplug.SepSering(html, "<h2>", "</h2>")

            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData


        ElseIf myUrl.IndexOf("http://www.watchme.tv/v/?mid=") = 0 Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<title>", "</title>")

            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData
        ElseIf myUrl.IndexOf("http://peevee.tv/viewvideo.jspx?Movie=") = 0 Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<title>", "</title>")

            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData
        ElseIf myUrl.IndexOf("http://photozou.jp/photo/show/") = 0 Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<title>", "</title>")

            If myTitle = "" Then Return falseData
            ' Even with a title, the page only counts when it references the player movie, so
            ' photo pages without video return falseData.
            If html.IndexOf("UnohMoviePlayer.swf") = -1 Then Return falseData

            myGetData.myName = myTitle.Replace("写真共有", "")
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData
        ElseIf myUrl.IndexOf("http://stage6.divx.com/") = 0 And (myUrl.IndexOf("/video/") > -1 Or myUrl.IndexOf("/videos/") > -1) Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            ' The middle-dot entity and three URL escapes are replaced in the title text itself.
            Dim myTitle = Catchplug.SepSering(html, "<title>", "</title>").Replace("&middot;", "･").Replace("%3F", "?").Replace("%3D", "=").Replace("%26", "&")

            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle
            myGetData.myUrl = youtubeUrl


            ' Stored as "divx" rather than "FLV", so the playlist type tells the two kinds apart.
            myGetData.myType = "divx"

            Return myGetData

        ElseIf myUrl.IndexOf("http://www.dailymotion.com/") = 0 And myUrl.IndexOf("/video/") > -1 Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<h1 class=""nav with_uptitle"">", "</h1>")

            ' Private videos are rejected even when a heading was found.
            If myTitle = "" Or myTitle.indexof("(private)") > -1 Then Return falseData

            myGetData.myName = myTitle
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData
        ElseIf myUrl.IndexOf("http://soapbox.msn.com/video.aspx?vid=") = 0 Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<title>", "</title>")

            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData
        ElseIf myUrl.IndexOf("http://grouper.com/video/MediaDetails.aspx?id=") = 0 Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<title>", "</title>").Replace(vbTab, "")

            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle.Replace(vbCrLf, "").Replace(ControlChars.Lf, "").Replace(vbCrLf, "").Replace(ControlChars.Cr, "").Replace(ControlChars.Tab, "")
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData
        ElseIf myUrl.IndexOf("http://www.veoh.com/videos/") = 0 Or myUrl.IndexOf("http://www.veoh.com/videoDetails.html?v=") = 0 Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<title>", "</title>").Replace(vbTab, "").Replace("Online Video: ", "").Replace("Video Network", "")

            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle.Replace(vbCrLf, "").Replace(ControlChars.Lf, "").Replace(vbCrLf, "").Replace(ControlChars.Cr, "").Replace(ControlChars.Tab, "")
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData
        ElseIf myUrl.IndexOf("http://eyevio.jp/movie/") = 0 Then
            youtubeUrl = myUrl

            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<title>", "</title>").Replace(vbTab, "")

            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle.Replace(vbCrLf, "").Replace(ControlChars.Lf, "").Replace(vbCrLf, "").Replace(ControlChars.Cr, "").Replace(ControlChars.Tab, "")
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData
        ElseIf myUrl.IndexOf("http://eyevio.jp/channel/searchword") = 0 Then
            ' The searchword prefix is removed, and the text SepSering finds between "/" and "?"
            ' is used as the movie id for a movie page URL.
            youtubeUrl = myUrl.Replace("http://eyevio.jp/channel/searchword", "")
            youtubeUrl = "http://eyevio.jp/movie/" & Catchplug.SepSering(youtubeUrl, "/", "?")
            Dim html As String = Catchplug.load_text(youtubeUrl, "UTF-8")
            Dim myTitle = Catchplug.SepSering(html, "<title>", "</title>").Replace(vbTab, "")

            If myTitle = "" Then Return falseData

            myGetData.myName = myTitle.Replace(vbCrLf, "").Replace(ControlChars.Lf, "").Replace(vbCrLf, "").Replace(ControlChars.Cr, "").Replace(ControlChars.Tab, "")
            myGetData.myUrl = youtubeUrl


            myGetData.myType = "FLV"

            Return myGetData


        End If
        ' Reached when no branch matched; the empty myName tells callers the URL was not
        ' recognised.
        Return myGetData

    End Function
    ''' <summary>
    ''' Resolves one URL in three stages. First linkCheck runs on the URL itself. Next a channel
    ''' page is expanded by its movie id list. Last the page is loaded and every link is run through
    ''' linkCheck, with an .asx reference in an embedded object as the final fallback. Each stage
    ''' that adds something exits early.
    ''' </summary>
    Private Sub listAddCmd(ByVal myUrl As String)
        Console.WriteLine("リンク" & myUrl)
        Dim Catchplug As CatchPlugin.SheradCmd = New CatchPlugin.SheradCmd()
        Dim titleStr As String = ""

        Dim YouId As Integer = -1
        Dim myGetData As nameAndUrl
        ' Set before any work so the cancel tests below start from an active state.
        msgFormActive = True
        myGetData = linkCheck(myUrl)
        ' A "false" name also counts as a hit here, so FlvlistmakeOneLink shows the cannot-detect
        ' message and the page scan is skipped for a recognised host that failed.
        If myGetData.myName <> "" Then
            FlvlistmakeOneLink(myGetData.myName, myGetData.myUrl, myGetData.myType)
            Exit Sub
        End If

        If myUrl.IndexOf("http://eyevio.jp/channel/") > -1 Then
            Dim html As String
            html = Catchplug.load_text(myUrl, "UTF-8")
            ' The id list from the page script is split on commas, and each item is appended as it
            ' stands to a movie URL; each page is fetched for its title.
            Dim MovieId As String = Catchplug.SepSering(html, "var movieIdListInChannel = [", "]")
            Dim MovieIdArray() As String = MovieId.Split(",")
            Dim MovieIDcc As Integer
            For MovieIDcc = 0 To MovieIdArray.Length - 1
                If msgFormActive = False Then Exit Sub
                Dim eyevioUrl As String = "http://eyevio.jp/movie/" & MovieIdArray(MovieIDcc)
                Dim eyevioHtml As String = Catchplug.load_text(eyevioUrl, "UTF-8")
                Dim myTitle = Catchplug.SepSering(eyevioHtml, "<title>", "</title>").Replace(vbTab, "")
                Console.WriteLine(eyevioUrl)
                FlvlistmakeOneLink(myTitle, eyevioUrl, "FLV")
            Next
            Exit Sub
        End If
        Console.WriteLine("111111")
        Dim addFlg As Boolean = False
        Dim addArray As String = ""
        Dim mygethDoc As MyHtmlDOC = New MyHtmlDOC()
        mygethDoc.myUrl = myUrl
        ' WebformDoc loads the page; a cancel or a missing document ends the method silently, with
        ' no form to dispose and no status message.
        mygethDoc.WebformDoc()
        If msgFormActive = False Then Exit Sub
        If mygethDoc.MyHTMLdoc Is Nothing Then
            Exit Sub

        End If
        ' MsgFormMake does not touch the flag, so it is set again after the form is shown.
        MsgFormMake("ページのリンクを解析中です")
        msgFormActive = True
        Dim MyHtmllink As Integer
        For MyHtmllink = 0 To mygethDoc.MyHTMLdoc.Links.Count - 1
            If msgFormActive = False Then
                MsgFormDispose()
                Exit Sub
            End If
            ' Links containing "mailto" or a double quote are skipped before any lookup.
            Dim catchUrl As String = mygethDoc.MyHTMLdoc.Links(MyHtmllink).GetAttribute("HREF").ToString

            If catchUrl.IndexOf("mailto") = -1 And catchUrl.IndexOf("""") = -1 Then
                Dim myCatchName As String = ""
                Try


                    ' The display name is the outer text of the link's grandparent, with line
                    ' breaks and both ASCII and ideographic spaces removed. If that throws or
                    ' comes out empty, the link URL is used instead.
                    myCatchName = mygethDoc.MyHTMLdoc.Links(MyHtmllink).Parent.Parent.OuterText
                    If myCatchName <> "" Then
                        myCatchName = myCatchName.Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "").Replace(" ", "").Replace("　", "")
                    End If

                Catch er As Exception
                    myCatchName = catchUrl
                End Try
                If myCatchName = "" Then myCatchName = catchUrl
                ' addArray holds only the last added URL, so only consecutive duplicates are
                ' skipped: links A, A, B, A add A, B and A again.
                If addArray <> catchUrl Then
                    Dim myGetstr As nameAndUrl = linkCheck(catchUrl)
                    Console.WriteLine(catchUrl)
                    If myGetstr.myName <> "" Then
                        addFlg = True
                        ' The name from linkCheck is used when no page text was found or the entry
                        ' is FLV; otherwise the surrounding page text names the entry.
                        If myCatchName = catchUrl Or myGetstr.myType = "FLV" Then
                            FlvlistmakeOneLink(myGetstr.myName, myGetstr.myUrl, myGetstr.myType)
                            addArray = catchUrl
                        Else
                            FlvlistmakeOneLink(myCatchName, myGetstr.myUrl, myGetstr.myType)
                            addArray = catchUrl
                        End If
                    End If
                End If
            End If
        Next
        MsgFormDispose()
        If addFlg = True Then
            msg_tb.Text = "メディアを検出しました。"
            Exit Sub
        End If
        addFlg = False
        MsgFormMake("ページのリンクを解析中です")
        msgFormActive = True
        ' Only the first occurrence of .asx followed by a double quote is used. The name runs from
        ' the preceding quote: with that quote at 10 and ".asx" starting at 14, Substring(11, 14 -
        ' 10 + 3) returns the 7 characters of "v/a.asx".
        If mygethDoc.MyHTMLtext.ToLower.IndexOf("<object") > -1 And mygethDoc.MyHTMLtext.ToLower.IndexOf("<param name") > -1 _
            And mygethDoc.MyHTMLtext.ToLower.IndexOf(".asx"">") > -1 Then
            Dim asxIndex As Integer = mygethDoc.MyHTMLtext.ToLower.IndexOf(".asx""")
            If asxIndex > -1 Then
                Dim asxStart As Integer = mygethDoc.MyHTMLtext.ToLower.LastIndexOf("""", asxIndex)
                If asxStart > -1 Then
                    Dim asxName As String = mygethDoc.MyHTMLtext.Substring(asxStart + 1, asxIndex - asxStart + 3)
                    ' A name containing a quote or angle bracket means the quote pair did not
                    ' enclose a plain path, so the scan ends without an entry.
                    If asxName.IndexOf("""") > -1 Or asxName.IndexOf("<") > -1 Or asxName.IndexOf(">") > -1 Then
                        MsgFormDispose()
                        Exit Sub
                    ElseIf asxName.IndexOf("http://") = 0 Then
                        FlvlistmakeOneLink(asxName, asxName, "asx")
                        addFlg = True
                        MsgFormDispose()
                        Exit Sub
                    End If
                    Dim myNowArry() As String = myUrl.Split("/")
                    Dim myStrNow As String = ""
                    Dim myNowCt As Integer
                    For myNowCt = 0 To myNowArry.Length - 2
                        myStrNow = myStrNow & myNowArry(myNowCt) & "/"
                    Next
                    FlvlistmakeOneLink(myStrNow & asxName, myStrNow & asxName, "asx")
                    addFlg = True
                    MsgFormDispose()
                    Exit Sub
                End If
            End If
        End If

        ' Reached only when neither the link scan nor the .asx fallback added anything.
        msgFormActive = False
        MsgFormDispose()
        msg_tb.Text = "メディアを検出できませんでした"
    End Sub

    ''' <summary>
    ''' Public entry point for adding media found at a URL; all work happens in listAddCmd.
    ''' </summary>
    Public Sub FlvlistAdd(ByVal myUrl As String)
        listAddCmd(myUrl)

    End Sub
    ''' <summary>
    ''' Returns the URL the request finally landed on after redirects, also when the server answers
    ''' with an HTTP error status. Other failures, such as timeouts or name resolution, are logged
    ''' and return the fixed string "1111". A browser-like user agent is sent with the request.
    ''' </summary>
    Private Function CheckResponseUrl(ByVal myurl As String) As String

        Dim myReq As HttpWebRequest = DirectCast(WebRequest.Create(myurl), HttpWebRequest)
        myReq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"


        Dim resp As HttpWebResponse = Nothing
        Try
            resp = DirectCast(myReq.GetResponse(), HttpWebResponse)
            Return resp.ResponseUri.ToString()

        Catch ex As WebException
            If ex.Status = WebExceptionStatus.ProtocolError Then
                'HTTPエラーのとき'
                Dim resp2 As HttpWebResponse = DirectCast(ex.Response, HttpWebResponse)
                Return resp2.ResponseUri.ToString()

            End If
            '何らかのエラー'
            '(タイムアウト、名前解決失敗等がある)'
            Console.WriteLine(ex.Message)
        Finally
            ' Closes the success response even though the Try block has already returned its URL.
            If resp IsNot Nothing Then
                resp.Close()
            End If
        End Try
        Return "1111"
    End Function

    ''' <summary>
    ''' Appends one entry to the five parallel arrays of saveFlv, creating saveFlv when it is
    ''' Nothing. A name of "false" only shows the failure message. With three titles stored, count
    ''' is 3; ReDim Preserve to upper bound 3 gives four slots, and slot 3 is filled. urlUrl and
    ''' urlUrl2 both receive myUrl.
    ''' </summary>
    Private Sub FlvlistmakeOneLink(ByVal myname As String, ByVal myUrl As String, ByVal mytype As String)
        If myname = "false" Then
            msg_tb.Text = "メディアを検出できません"
            Exit Sub
        End If
        NowDataFlv = Nothing
        If saveFlv Is Nothing Then
            Console.WriteLine("saveFLVなし")
            saveFlv = New returnData
        End If
        NowDataFlv = saveFlv

        Dim count As Integer = 0
        If NowDataFlv.title Is Nothing Then
            count = 0
        Else
            count = NowDataFlv.title.Length
        End If
        Console.WriteLine("FLVの数" & count)
        ' All five arrays are grown to the same bound; code that indexes one by another's length
        ' relies on them staying equal.
        ReDim Preserve NowDataFlv.title(count)
        ReDim Preserve NowDataFlv.urlUrl(count)
        ReDim Preserve NowDataFlv.urlUrl2(count)
        ReDim Preserve NowDataFlv.urlDete(count)
        ReDim Preserve NowDataFlv.urlType(count)

        NowDataFlv.title(count) = myname
        NowDataFlv.urlUrl(count) = myUrl
        NowDataFlv.urlUrl2(count) = myUrl
        NowDataFlv.urlDete(count) = ""
        NowDataFlv.urlType(count) = mytype
        ' The list box row is added together with the array slot, so row order follows array order
        ' while both are changed only together.
        mainWin.ListBox1.Items.Add(myname)
        msg_tb.Text = myname & "を検出しました"
        Application.DoEvents()
        ' Writing the record back to saveFlv and NowData keeps the additions whether returnData is
        ' a class or a structure.
        saveFlv = NowDataFlv
        NowData = saveFlv

    End Sub

    ''' <summary>
    ''' Adds a local file using its lower-cased base name as the title and the full path as the URL.
    ''' The extension tables are checked in the same order as in linkCheck, and extra types get a
    ''' "file" suffix, so an extension listed as "divx" yields type "divxfile". An unknown extension
    ''' adds nothing and shows no message.
    ''' </summary>
    Public Sub FileAdd(ByVal fname As String)
        Dim fileType As String = Path.GetExtension(fname).ToLower()
        Dim fileMyPath As String = Path.GetFileNameWithoutExtension(fname).ToLower()
        'すでにファイル名のもの
        'Window Mdeia
        Dim i As Integer
        For i = 0 To WMkaku.Length - 1
            If fileType = "." & WMkaku(i) Then
                FlvlistmakeOneLink(fileMyPath, fname, WMkaku(i))
                Exit Sub
            End If
        Next
        'QuickTime
        Dim q As Integer
        For q = 0 To QTkaku.Length - 1
            If fileType = "." & QTkaku(q) Then
                FlvlistmakeOneLink(fileMyPath, fname, "QT")
                Exit Sub
            End If
        Next
        Dim z As Integer
        For z = 0 To ExtraKaku.Length - 1
            If fileType = "." & ExtraKaku(z) Then
                If fileType = ".divx" Then

                End If
                FlvlistmakeOneLink(fileMyPath, fname, ExtraKaku(z) & "file")
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same append as FlvlistmakeOneLink, but it stores the playable FLV URL and the page URL
    ''' separately. The type is fixed to "FLV", and there is no "false" check or status message.
    ''' </summary>
    Private Sub FlvlistmakeOne(ByVal myname As String, ByVal flvUrl As String, ByVal myUrl As String)
        NowDataFlv = Nothing
        If saveFlv Is Nothing Then
            Console.WriteLine("saveFLVなし")
            saveFlv = New returnData
        End If
        NowDataFlv = saveFlv

        Dim count As Integer = 0
        If NowDataFlv.title Is Nothing Then
            count = 0
        Else
            count = NowDataFlv.title.Length
        End If
        Console.WriteLine("FLVの数" & count)
        ReDim Preserve NowDataFlv.title(count)
        ReDim Preserve NowDataFlv.urlUrl(count)
        ReDim Preserve NowDataFlv.urlUrl2(count)
        ReDim Preserve NowDataFlv.urlDete(count)
        ReDim Preserve NowDataFlv.urlType(count)

        NowDataFlv.title(count) = myname
        NowDataFlv.urlUrl(count) = flvUrl
        NowDataFlv.urlUrl2(count) = myUrl
        NowDataFlv.urlDete(count) = ""
        NowDataFlv.urlType(count) = "FLV"
        mainWin.ListBox1.Items.Add(myname)
        Application.DoEvents()
        saveFlv = NowDataFlv
        NowData = saveFlv

    End Sub

    'flvDataをArraryListに追加
    Public Sub FlvListMake(ByVal myurl As String)

        ' Builds a new list from one page. Every link whose decoded href contains "watch?v"
        ' becomes an FLV entry named by the link text. The header labels are then updated, and the
        ' list box is refilled in the order rimokon.relist returns.
        Dim Catchplug As CatchPlugin.SheradCmd = New CatchPlugin.SheradCmd()

        Dim mydoc As HtmlDocument
        ' NowData gets a new record rather than saveFlv, so this list replaces the current one and
        ' entries collected in saveFlv are left as they were.
        NowData = New returnData
        NowDataFlv = NowData
        NowDataFlv.name = myurl
        NowDataFlv.url = myurl
        ' Starting at -1 makes the first match write index 0, so the list holds only this page's
        ' matches. With no match the arrays stay Nothing.
        Dim lastIndex As Integer = -1

        mydoc = Catchplug.getHtmlDoc(myurl)

        Dim i As Integer
        Dim catchUrl As String
        Dim catchname As String
        For i = 0 To mydoc.Links.Count - 1
            ' Links without inner text are skipped, so image-only links never become entries.
            If mydoc.Links(i).InnerText IsNot Nothing Then
                ' The whole href is unescaped before matching, so encoded targets such as
                ' "watch%3Fv%3D" are found too.
                catchUrl = System.Uri.UnescapeDataString(mydoc.Links(i).GetAttribute("HREF").ToString)
                If catchUrl.IndexOf("watch?v") > -1 Then
                    catchname = mydoc.Links(i).InnerText.ToString
                    Console.WriteLine(catchname)
                    Console.WriteLine(catchUrl)
                    lastIndex = lastIndex + 1
                    ReDim Preserve NowDataFlv.title(lastIndex)
                    ReDim Preserve NowDataFlv.urlUrl(lastIndex)
                    ReDim Preserve NowDataFlv.urlUrl2(lastIndex)
                    ReDim Preserve NowDataFlv.urlDete(lastIndex)
                    ReDim Preserve NowDataFlv.urlType(lastIndex)
                    NowDataFlv.title(lastIndex) = catchname
                    NowDataFlv.urlUrl(lastIndex) = catchUrl

                    NowDataFlv.urlUrl2(lastIndex) = catchUrl

                    NowDataFlv.urlDete(lastIndex) = ""

                    NowDataFlv.urlType(lastIndex) = "FLV"
                ElseIf catchUrl.IndexOf("videoplay?docid") > -1 Then

                End If

            End If

        Next
        mainWin.mainWin_Lb.Text = "【" & NowData.name & "】"
        cHname = mainWin.mainWin_Lb.Text
        mainWin.title_lb.Text = NowDataFlv.name
        cHURL = NowDataFlv.url
        mainWin.url_bt.Text = cHURL
        ' The caption shows the channel one-based: NowcH 0 gives "1ch【...】".
        rimokon.Captionlb.Text = NowcH + 1 & "ch" & mainWin.mainWin_Lb.Text

        ' With no match the arrays are still Nothing and the list box is left uncleared; otherwise
        ' it is cleared and refilled from what relist returns.
        If NowDataFlv.title Is Nothing Then

        Else
            mainWin.ListBox1.Items.Clear()
            NowDataFlv = rimokon.relist(NowDataFlv)
            Dim nowcount As Integer
            For nowcount = 0 To NowDataFlv.title.Length - 1
                catchname = NowDataFlv.title(nowcount)
                mainWin.ListBox1.Items.Add(catchname)

            Next
        End If
        Application.DoEvents()

        ' An empty list box shows the channel name and URL in a message box; otherwise the first
        ' row is selected.
        If mainWin.ListBox1.Items.Count = 0 Then

            MessageBox.Show("接続先がみつかりません" & vbCrLf & cHname & "[" & NowData.url & "]")

        Else

            mainWin.ListBox1.SelectedIndex = 0
            Application.DoEvents()


        End If

    End Sub
    ''' <summary>
    ''' Downloads a page with the default credentials and a 5-second timeout, decoding it with
    ''' Encoding.Default, the system ANSI code page. Assigning to the function name sets the result.
    ''' Any exception is logged and returns an empty string.
    ''' </summary>
    Public Function load_text_defult(ByVal myurl As String) As String
        Dim req As WebRequest = WebRequest.Create(myurl)
        req.Credentials = CredentialCache.DefaultCredentials
        req.Timeout = 5000
        Dim webRes As HttpWebResponse = Nothing
        Try

            webRes = DirectCast(req.GetResponse, HttpWebResponse)

            Console.WriteLine(webRes.StatusDescription & "1回目")

            Dim resStream As Stream = webRes.GetResponseStream
            Dim sr As StreamReader = New StreamReader(resStream, System.Text.Encoding.Default)
            load_text_defult = sr.ReadToEnd()
            sr.Close()
            resStream.Close()
            webRes.Close()

        Catch ex As Exception
            Console.WriteLine("ツナガラナイ")
            Return ""

        Finally
            ' Runs after both paths; on success the response is closed a second time here.
            If webRes IsNot Nothing Then webRes.Close()
        End Try

    End Function
End Module
