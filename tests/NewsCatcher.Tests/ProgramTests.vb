Imports System.Runtime.ExceptionServices
Imports CatchPlugin
Imports NewsCatcher

''' <summary>
''' The running program: My.MyApplication runs as the program's Main runs it,
''' in the test folder with the VB plugins in its plugins folder, and each test works the remote and
''' the TV window once the remote is shown, then closes the remote.
''' </summary>
Public Class ProgramTests
    ''' <summary>
    ''' The program finds newschacher.ini and its plugins folder in this same folder, so the files
    ''' written here are the ones it reads and writes.
    ''' </summary>
    Private Shared ReadOnly Dir As String = sheardVars.myCurrentDirectory
    Private Shared ReadOnly Ini As String = Path.Combine(Dir, "newschacher.ini")
    Private Shared ReadOnly Nch As String = Path.Combine(Dir, "plugins", "nch")
    ''' <summary>
    ''' Each Run adds one job, and the UI thread takes the jobs in order, so two runs never overlap.
    ''' </summary>
    Private Shared ReadOnly Jobs As New Concurrent.BlockingCollection(Of Action)
    ''' <summary>
    ''' Slots 0 and 1 name the NNN plugin and the nch file that the constructor writes. The five
    ''' myCh lines are title|address|address||type, one for each playing branch, in this order: flv
    ''' (written "FLV" and matched after LCase), flvfile, qt, divx, and a type that falls to plain
    ''' navigation.
    ''' </summary>
    Private Const Setup As String = "version=080" & vbCrLf & "0=NNNニュース" & vbCrLf & "1=ニュース動画" & vbCrLf &
        "RSS=http://www.example.test/feed.xml" & vbCrLf & "Voice=off" & vbCrLf & "windowLevel=False" & vbCrLf &
        "myCh=猫の動画|http://www.youtube.com/watch?v=abc1|http://www.youtube.com/watch?v=abc1||FLV" & vbCrLf &
        "myCh=手元|/tmp/clip.flv|/tmp/clip.flv||flvfile" & vbCrLf &
        "myCh=QT動画|http://www.example.test/m.mov|http://www.example.test/m.mov||QT" & vbCrLf &
        "myCh=DivX動画|http://www.example.test/m.divx|http://www.example.test/m.divx||divx" & vbCrLf &
        "myCh=ラジオ|http://www.example.test/n.asx|http://www.example.test/n.asx||asx"

    ''' <summary>The forms live on one thread, as in the program; every run goes to it.</summary>
    Shared Sub New()
        ' Forms and the WebBrowser control need a single-threaded apartment. This thread runs
        ' every queued job for the life of the process, and the queue is never completed, so it
        ' must be a background thread for the test process to exit.
        Dim ui As New Threading.Thread(Sub()
                                           For Each job As Action In Jobs.GetConsumingEnumerable()
                                               job()
                                           Next
                                       End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
    End Sub

    ''' <summary>
    ''' Runs before each test. The three plugin DLLs are copied into plugins, overwriting older
    ''' copies so repeated tests don't fail. The nch file is named after Setup's slot 1 and holds
    ''' its page address on the first line, which is the only line loadChannels reads.
    ''' </summary>
    Public Sub New()
        Sites.Start()
        ' Creating plugins\nch also creates plugins, which the copies below need.
        Directory.CreateDirectory(Nch)
        For Each part As String In {"002_FenteNor", "005_REMORETURN", "008_NNNreturn"}
            File.Copy(Path.Combine(Dir, part & ".dll"), Path.Combine(Dir, "plugins", part & ".dll"), True)
        Next
        File.WriteAllText(Path.Combine(Nch, "ニュース動画.nch"), "http://video.example.test/list.html" & vbCrLf)
    End Sub

    ''' <summary>
    ''' The default form instance, the same one the program's own code reaches as rimokon, so the
    ''' tests see the forms it shows.
    ''' </summary>
    Private Shared ReadOnly Property Remote As rimokon
        Get
            Return Global.NewsCatcher.My.MyProject.Forms.rimokon
        End Get
    End Property

    ''' <summary>
    ''' Likewise the default mainWin instance, which rimokon_Load makes TopMost and shows.
    ''' </summary>
    Private Shared ReadOnly Property TV As mainWin
        Get
            Return Global.NewsCatcher.My.MyProject.Forms.mainWin
        End Get
    End Property

    ''' <summary>
    ''' Starts the program with iniText as its ini (Nothing: no ini), runs body once the remote is
    ''' shown, closes the remote and gives back the ini that closing wrote. The values that a new
    ''' process would start without are cleared first.
    ''' </summary>
    Private Shared Function Run(ByVal iniText As String, Optional ByVal body As Action = Nothing) As String
        ' Set by the job when the body or the start fails, and rethrown on the test thread once
        ' the job has ended.
        Dim failure As Exception = Nothing
        Dim done As New Threading.ManualResetEvent(False)
        Jobs.Add(Sub()
                     Try
                         ' Module fields outlive a run within this process, so these are cleared
                         ' and each start reads them from the ini alone, as a fresh process would.
                         RSS_list = Nothing
                         saveFlv = Nothing
                         TopWindows = False
                         oldversion = Nothing
                         ' Nothing deletes the ini, so the program takes its first-start path.
                         If iniText Is Nothing Then File.Delete(Ini) Else File.WriteAllText(Ini, iniText)
                         Dim idle As EventHandler = Nothing
                         ' Application.Idle first fires once the message loop is running and the
                         ' remote is shown. It fires again on every later idle, so the handler
                         ' removes itself first and the body runs once.
                         idle = Sub(s, e)
                                    RemoveHandler Application.Idle, idle
                                    ' A failing body is caught here rather than thrown into the
                                    ' loop. That way the remote is still closed below and the run
                                    ' can end with done set, instead of hanging the test.
                                    Try
                                        If body IsNot Nothing Then body()
                                    Catch ex As Exception
                                        failure = ex
                                    End Try
                                    Remote.Close()
                                End Sub
                         AddHandler Application.Idle, idle
                         ' A new MyApplication runs startup as the program's Main would, with no
                         ' command-line arguments.
                         Dim app As New Global.NewsCatcher.My.MyApplication
                         app.Run(New String() {})
                     Catch ex As Exception
                         failure = ex
                     End Try
                     ' This sits outside the Try, so the waiting test thread is released whether
                     ' or not the run failed.
                     done.Set()
                 End Sub)
        done.WaitOne()
        ' ExceptionDispatchInfo keeps the original stack trace, so an assertion that failed on the
        ' UI thread is reported as this test's failure.
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
        ' The ini as the program left it on closing.
        Return File.ReadAllText(Ini)
    End Function

    Private Shared Sub Click(ByVal slot As Integer)
        ' rimokon_Load adds the slot buttons to ch_Pn in slot order, so control index 2 is the
        ' button labelled 3. PerformClick goes through ch_bt_Click, which takes the slot from the
        ' button's Tag.
        CType(Remote.ch_Pn.Controls(slot), Button).PerformClick()
    End Sub

    Private Shared Function Listed() As String()
        Return TV.ListBox1.Items.Cast(Of String).ToArray()
    End Function

    ''' <summary>What the TV window's player was last told: a page address or a script, unescaped.</summary>
    Private Shared Function Played() As String
        ' Url may come back percent-escaped; unescaping lets the assertions compare with the
        ' script or address as written.
        Return Uri.UnescapeDataString(TV.Webbr.Url.ToString())
    End Function

    <Fact>
    Public Sub FirstStartWritesTheIniAndBindsTheSlotsToPluginsByName()
        Dim saved As String = Run(Nothing, Sub()
                                               ' The three copied DLLs give three IPlugin types,
                                               ' and plugincount marks where the nch channels begin
                                               ' in nchs.
                                               Assert.Equal(3, plugincount)
                                               Assert.Equal("NNNニュース", nchs(select_Ch(3)).plugin.Name)
                                               Assert.Equal("通勤ツール(RSSメディア)", nchs(select_Ch(11)).plugin.Name)
                                               ' Slot 0's default name matches no plugin and no nch
                                               ' file, so loadChannels gave it an empty channel.
                                               ' Click(0) lists nothing, yet the caption still
                                               ' reads NowcH+1 = 1, then "ch", then the bracketed
                                               ' name.
                                               Assert.Null(nchs(select_Ch(0)).plugin)
                                               Assert.True(TV.Visible)
                                               Click(0)
                                               Assert.Empty(Listed())
                                               Assert.Equal("1ch【NHKニュース】", Remote.Captionlb.Text)
                                           End Sub)
        ' The default slot names written on first start, for slots 0 to 11.
        Dim names() As String = {"NHKニュース", "yahoo!ニュース - 動画", "NHKラジオニュース", "NNNニュース", "j-wave", "JNNニュース",
            "so-net(新着おすすめ)", "FNNニュース", "so-net(映画・ドラマ)", "ANNニュース", "通勤テキストリーダー", "通勤ツール(RSSメディア)"}
        For i As Integer = 0 To 11
            ' vbLf on both sides makes each slot line match whole, not as the start of a longer
            ' line.
            Assert.Contains(vbLf & i & "=" & names(i) & vbLf, saved)
        Next
        ' First start also writes a default my-channel entry; only the start of its title is
        ' checked.
        Assert.Contains("myCh=YouTube - pipedream|", saved)
    End Sub

    <Fact>
    Public Sub UpgradeBelow080AddsTheDefaultFeedOnceAndRenamesNchTxt()
        ' The default feed that the upgrade adds.
        Const feed As String = "http://www.rss-provider.example/rss/index.xml"
        ' The nch folder beside the program assembly, where the upgrade looks for .txt channel
        ' files.
        Dim exeNch As String = Path.Combine(Path.GetDirectoryName(GetType(rimokon).Assembly.Location), "plugins", "nch")
        File.WriteAllText(Path.Combine(exeNch, "old.txt"), "http://www.example.test/old.html")
        File.WriteAllText(Path.Combine(exeNch, "both.txt"), "x")
        File.WriteAllText(Path.Combine(exeNch, "both.nch"), "http://www.example.test/both.html")
        Try
            ' "079" is below "080" as text, so the upgrade runs: the feed list keeps the ini's
            ' feed and gains the default one after it.
            Dim saved As String = Run("version=079" & vbCrLf & "RSS=http://www.example.test/feed.xml",
                                      Sub() Assert.Equal({"http://www.example.test/feed.xml", feed}, RSS_list))
            Assert.Contains("version=080", saved)
            ' old.txt becomes old.nch with its text kept. both.txt is only removed, because
            ' both.nch already exists, and both.nch keeps its own text.
            Assert.Equal("http://www.example.test/old.html", File.ReadAllText(Path.Combine(exeNch, "old.nch")))
            Assert.False(File.Exists(Path.Combine(exeNch, "old.txt")))
            Assert.False(File.Exists(Path.Combine(exeNch, "both.txt")))
            Assert.Equal("http://www.example.test/both.html", File.ReadAllText(Path.Combine(exeNch, "both.nch")))
            ' When the ini already lists the default feed, the upgrade does not add it a second
            ' time.
            Run("version=079" & vbCrLf & "RSS=" & feed, Sub() Assert.Equal({feed}, RSS_list))
        Finally
            ' Removed so that later starts don't list these as channels.
            File.Delete(Path.Combine(exeNch, "old.nch"))
            File.Delete(Path.Combine(exeNch, "both.nch"))
        End Try
    End Sub

    <Fact>
    Public Sub CloseWritesWhatTheNextStartReadsBack()
        ' windowLevel=True sets TopWindows, which rimokon_Load copies to the TopMost of both
        ' forms.
        Dim first As String = Run(Setup.Replace("windowLevel=False", "windowLevel=True"),
                                  Sub()
                                      Assert.True(Remote.TopMost)
                                      Assert.True(TV.TopMost)
                                      ' Choosing from chList after Click(2) rebinds slot 2 (NowcH)
                                      ' to the NNN plugin through select_Ch, and closing saves
                                      ' that binding.
                                      Click(2)
                                      Remote.chList.SelectedIndex = Array.FindIndex(nchs, Function(ch) ch.Fname = "NNNニュース")
                                      Assert.Equal({"円高が進む", "ドル安"}, Listed())
                                  End Sub)
        Assert.Contains(vbLf & "2=NNNニュース" & vbLf, first)
        ' Slot 1 was not touched, so it keeps its name; the feed, the last my-channel line and the
        ' settings are written back as they were read.
        Assert.Contains(vbLf & "1=ニュース動画" & vbLf, first)
        Assert.Contains(vbLf & "RSS=http://www.example.test/feed.xml" & vbLf, first)
        Assert.Contains(vbLf & "myCh=ラジオ|http://www.example.test/n.asx|http://www.example.test/n.asx||asx" & vbLf, first)
        Assert.Contains(vbLf & "Voice=off" & vbLf & "windowLevel=True", first)
        ' A start and close with nothing done must write the same ini again; the first line is
        ' left out of the comparison.
        Dim second As String = Run(first)
        Assert.Equal(first.Substring(first.IndexOf(vbLf)), second.Substring(second.IndexOf(vbLf)))
    End Sub

    <Fact>
    Public Sub ChannelButtonListsThePluginsData()
        ' Setup binds slot 0 to the NNN plugin, so its GetData titles are listed and its name and
        ' address fill the labels. The caption is NowcH+1 & "ch" & the bracketed name.
        Run(Setup, Sub()
                       Click(0)
                       Assert.Equal({"円高が進む", "ドル安"}, Listed())
                       Assert.Equal("1ch【NNNニュース】", Remote.Captionlb.Text)
                       Assert.Equal("【NNNニュース】", TV.mainWin_Lb.Text)
                       Assert.Equal("NNNニュース", TV.title_lb.Text)
                       Assert.Equal("http://www.ntv.co.jp/news/", TV.url_bt.Text)
                       ' Slot 5 is absent from Setup and gets a channel with neither plugin nor
                       ' page: nothing is listed, and the caption starts "6ch" from 5+1.
                       Click(5)
                       Assert.Empty(Listed())
                       Assert.Equal("6ch【NHKニュース】", Remote.Captionlb.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub NchChannelListsThePagesVideoLinksOnceTrimmedAndPlaysTheFirst()
        ' Slot 1 is the nch channel. showChannel hands its page address to FlvListMake, which
        ' lists the page's video links with repeats dropped and titles trimmed, and the caption
        ' carries the page address instead of a name.
        Run(Setup, Sub()
                       Click(1)
                       Assert.Equal({"猫の動画", "犬の動画"}, Listed())
                       Assert.Equal({"http://www.youtube.com/watch?v=abc1", "http://www.youtube.com/watch?v=abc2"}, NowDataFlv.urlUrl)
                       Assert.Equal("2ch【http://video.example.test/list.html】", Remote.Captionlb.Text)
                       ' The first entry is selected, so its watch address was resolved to a video
                       ' address and sent to the player as a cmdFLV script.
                       Assert.Equal(0, TV.ListBox1.SelectedIndex)
                       Assert.Equal("javascript:cmdFLV('play','http://www.youtube.com/get_video?video_id=abc1&t=tok1');", Played())
                   End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingAnEntryPlaysItByItsType()
        Run(Setup, Sub()
                       ' my_bt lists the five Setup entries.
                       Remote.my_bt.PerformClick()
                       ' "FLV" matches the flv branch after LCase. MakeFlvHtml's page is loaded,
                       ' then Load_Flv plays the resolved video address.
                       TV.ListBox1.SelectedIndex = 0
                       Assert.Contains("id='myswf'", MakeFlvHtml())
                       ' The markup read back from the browser quotes the id with double quotes,
                       ' where MakeFlvHtml writes single ones.
                       Assert.Contains("id=""myswf""", TV.Webbr.DocumentText)
                       Assert.Equal("javascript:cmdFLV('play','http://www.youtube.com/get_video?video_id=abc1&t=tok1');", Played())
                       Assert.Equal("猫の動画", TV.title_lb.Text)
                       TV.ListBox1.SelectedIndex = 1
                       Assert.Equal("javascript:cmdFLV('play','file:///tmp/clip.flv');", Played())
                       TV.ListBox1.SelectedIndex = 2
                       Assert.Contains("<EMBED name=""QT"" src=""http://www.example.test/m.mov""", TV.Webbr.DocumentText)
                       TV.ListBox1.SelectedIndex = 3
                       Assert.Contains("<OBJECT id=""Divx"" name=""Divx""", TV.Webbr.DocumentText)
                       Assert.Contains("value=""http://www.example.test/m.divx""", TV.Webbr.DocumentText)
                       ' "asx" matches no case and is opened by plain navigation to its address.
                       TV.ListBox1.SelectedIndex = 4
                       Assert.Equal("http://www.example.test/n.asx", Played())
                   End Sub)
    End Sub

    <Fact>
    Public Sub PlayerControlsOnTheRemote()
        Run(Setup, Sub()
                       ' Each control sends a script to the player page; the slider's value, 40,
                       ' is passed as is.
                       Remote.play_bt.PerformClick()
                       Assert.Equal("javascript:cmdFLVCont('play');", Played())
                       Remote.pause_bt.PerformClick()
                       Assert.Equal("javascript:cmdFLVCont('pause');", Played())
                       Remote.vol_tb.Value = 40
                       Assert.Equal("javascript:cmdAudio('40');", Played())
                   End Sub)
    End Sub

    <Fact>
    Public Sub MyChannelListsSavedLinksAndKeepsAddedOnes()
        Dim saved As String = Run(Setup, Sub()
                                             ' showMyChannel fills the list from saveFlv, which
                                             ' was loaded from Setup's five myCh lines.
                                             Remote.my_bt.PerformClick()
                                             Assert.Equal({"猫の動画", "手元", "QT動画", "DivX動画", "ラジオ"}, Listed())
                                             Remote.url_tb.Text = "http://www.example.test/clip.wmv"
                                             ' add_bt shows my channel before FlvlistAdd, so the
                                             ' new entry is appended to saveFlv and listed at
                                             ' index 5. An address ending in .wmv is taken as is,
                                             ' with the address as its title.
                                             Remote.add_bt.PerformClick()
                                             Assert.Equal("http://www.example.test/clip.wmv", Listed()(5))
                                             Assert.Equal("http://www.example.test/clip.wmvを検出しました", TV.url_bt.Text)
                                             ' A file's title is its name without extension,
                                             ' lower-cased ("My Song.MP3" gives "my song"), and
                                             ' its type is the lower-cased extension, "mp3".
                                             FileAdd("/tmp/My Song.MP3")
                                             Assert.Equal("my song", Listed()(6))
                                         End Sub)
        ' Added entries are saved as title|address|address||type, like Setup's lines.
        Assert.Contains(vbLf & "myCh=http://www.example.test/clip.wmv|http://www.example.test/clip.wmv|http://www.example.test/clip.wmv||wmv" & vbLf, saved)
        Assert.Contains(vbLf & "myCh=my song|/tmp/My Song.MP3|/tmp/My Song.MP3||mp3" & vbLf, saved)
    End Sub

    <Fact>
    Public Sub LinkChecksFindMediaInAddressesAndPages()
        Run(Setup, Sub()
                       Remote.my_bt.PerformClick()
                       ' The title, address and type of the last saved entry.
                       Dim added As Func(Of String) = Function() saveFlv.title.Last() & "|" & saveFlv.urlUrl.Last() & "|" & saveFlv.urlType.Last()
                       ' The address after "*-" is used, and the player's .swf address for abc2
                       ' becomes its watch address, titled from its page.
                       FlvlistAdd("http://srd.yahoo.co.jp/VID/RV=1/*-http://www.youtube.com/v/abc2.swf")
                       Assert.Equal("YouTube - 犬の動画|http://www.youtube.com/watch?v=abc2|FLV", added())
                       ' Extra query parameters are dropped, leaving the plain watch address.
                       FlvlistAdd("http://www.youtube.com/watch?v=abc1&feature=x")
                       Assert.Equal("YouTube - 猫の動画|http://www.youtube.com/watch?v=abc1|FLV", added())
                       FlvlistAdd("http://www.example.test/media.html")
                       ' All of a page's media links are appended. Setup's five entries plus the
                       ' two added above put them at indexes 7 and 8.
                       Assert.Equal({"ニュース映像見る|http://www.example.test/clip1.wmv|wmv", "YouTube - 犬の動画|http://www.youtube.com/watch?v=abc2|FLV"},
                                    saveFlv.title.Skip(7).Select(Function(t, i) t & "|" & saveFlv.urlUrl(i + 7) & "|" & saveFlv.urlType(i + 7)))
                       Assert.Equal("メディアを検出しました。", TV.url_bt.Text)
                       FlvlistAdd("http://www.example.test/live/asx.html")
                       Assert.Equal("http://www.example.test/live/stream.asx|http://www.example.test/live/stream.asx|asx", added())
                       Dim count As Integer = saveFlv.title.Length
                       ' A query after the extension is not recognised. Neither this address nor
                       ' the unresolvable watch address below adds anything, and each shows its
                       ' own message.
                       FlvlistAdd("http://www.example.test/a.wmv?x=1")
                       Assert.Equal("メディアを検出できませんでした", TV.url_bt.Text)
                       FlvlistAdd("http://www.youtube.com/watch?v=gone")
                       Assert.Equal("メディアを検出できません", TV.url_bt.Text)
                       Assert.Equal(count, saveFlv.title.Length)
                       Assert.Equal(count, TV.ListBox1.Items.Count)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ReLoadFlvRewritesSiteAddressesToVideoAddresses()
        Run(Setup, Sub()
                       ' Each site's page address maps to its video file address; for the third,
                       ' the id is cut at the comma. An unknown address gives "" and the
                       ' connection message.
                       Assert.Equal("http://www.ebitv.jp/output_flv.php?video_id=2D02&BINARY=1", Linkseach.reLoad_Flv("http://www.ebitv.jp/video.php?id=2D02"))
                       Assert.Equal("http://peevee.tv/userdir/77", Linkseach.reLoad_Flv("http://peevee.tv/viewvideo.jspx?Movie=77"))
                       Assert.Equal("http://soapbox.msn.com/StreamingUrl.aspx?vid=37CC&t=.flv", Linkseach.reLoad_Flv("http://soapbox.msn.com/video.aspx?vid=37CC,23"))
                       Assert.Equal("http://video.google.com/videofile/.flv?docid=12&itag=5", Linkseach.reLoad_Flv("http://video.google.com/videoplay?docid=12"))
                       Assert.Equal("http://www.youtube.com/get_video?video_id=abc2&t=tok2", Linkseach.reLoad_Flv("http://www.youtube.com/watch?v=abc2"))
                       Assert.Equal("", Linkseach.reLoad_Flv("http://www.example.test/x.html"))
                       Assert.Equal("接続できません", TV.url_bt.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TvWindowShowsTheFeedsItemsInTurnSkippingBrokenFeeds()
        Run(Setup, Sub()
                       ' The first feed can't be read, so the timer skips it and reads the second.
                       RSS_list = {"http://www.example.test/missing.xml", "http://www.rss-provider.example/rss/index.xml"}
                       ' Setting -1 makes the first tick read a feed before showing anything.
                       RSS_listcount = -1
                       TV.rss_lb.Text = ""
                       ' A 20 ms interval speeds up the ticks. The timer only fires while DoEvents
                       ' pumps messages, because this body holds the UI thread.
                       TV.RSS_timer.Interval = 20
                       Dim shown As New List(Of String)
                       Dim until As Date = Now.AddSeconds(20)
                       Do While shown.Count < 4 AndAlso Now < until
                           Application.DoEvents()
                           ' Only changes of the label are kept, so an item shown over several
                           ' ticks counts once.
                           If shown.LastOrDefault() <> TV.rss_lb.Text AndAlso TV.rss_lb.Text <> "" Then shown.Add(TV.rss_lb.Text)
                       Loop
                       ' Restored before asserting, so a failed assertion still leaves the usual
                       ' interval.
                       TV.RSS_timer.Interval = RSS_timer_int_time
                       ' Each text is the title, a full-width space, then the body; the third item
                       ' has no body. After the third item, RSS_listcount goes (1+1) Mod 2 = 0,
                       ' the missing feed, which is skipped, then back to 1, so the first item
                       ' shows again.
                       Assert.Equal({"一つ目　本文1", "二つ目　本文2", "三つ目　", "一つ目　本文1"}, shown)
                   End Sub)
    End Sub
End Class
