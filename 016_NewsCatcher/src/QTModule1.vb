' Builds the HTML pages that a WebBrowser control loads to play video through embedded player
' plugins, plus helpers for waiting on that browser and trimming leading spaces. MakeQTHtml and
' MakedivxHtml size the player from windowLarge with midVideosize or normalVideosize, HTML-encode
' the URL into the markup, and define JavaScript functions such as PlayQT, PauseQT and setVol that
' the host can call by name. Both pages report player state by writing to document.title. NullHtml
' reuses MakeQTHtml for a local file, and web_ready blocks until a page has finished loading.
Imports System.IO
Module QTModule1
    ''' <summary>
    ''' Both fields are read from mainWin when the module is first used, so mainWin must already
    ''' hold its WebBrowser and label by then.
    ''' </summary>
    Dim Wbbr As WebBrowser = mainWin.Webbr
    Dim msg_tb As Label = mainWin.url_bt
    Public WMPlayFlas As Boolean = True
    Public QtPlayFlas As Boolean = True
    Public FLVPlayFlas As Boolean = True
    Public divxPlayFlas As Boolean = True
    Public FlvHtml As Boolean = False
    Public DivxHtml As Boolean = False
    Public Function clearHtml() As String
        ' Black page with zero margins and the title "none"; its body holds only full-width space
        ' characters.
        Dim html As String = "<html><head><title>none</title></head><body leftmargin=0 marginheight=0 marginwidth=0 topmargin=0 bgcolor=black>　　</body></html>"
        Return html
    End Function
    Public Function NullHtml() As String
        Dim nurl As String = Directory.GetCurrentDirectory & "\qtCheck.pct"
        Dim html As String = MakeQTHtml(nurl, 0)
        Return html
    End Function
    Public Function MakedivxHtml(ByVal url As String, ByVal volume As Integer, ByVal fullscreen As Integer) As String
        Console.WriteLine(url)
        Dim screen As String = ""
        ' Any value other than 1 gives "embed"; the choice sets the initial title, and the raw
        ' number becomes the script's full flag.
        If fullscreen = 1 Then screen = "fullscreen" Else screen = "embed"
        Dim w As Integer = 320
        Dim h As Integer = 240
        ' The 320x240 defaults are always replaced, since each branch takes one of the two
        ' configured sizes.
        If windowLarge Then
            w = midVideosize.Width
            h = midVideosize.height
        Else
            w = normalVideosize.Width
            h = normalVideosize.Height
        End If
        Dim html1 As String = "<html><head><title>" & screen & "</title>"
        ' onLoad calls int(volume), which forwards to setVol, so the requested volume is applied
        ' once the page loads.
        Dim html2 As String = "</head><body leftmargin=0 marginheight=0 marginwidth=0 topmargin=0 bgcolor=black onLoad='int(" & volume & ")'>"
        Dim varible As String = "<script language='JavaScript'>"
        varible += "full=" & fullscreen & ";"
        varible += "function getDivxInfo(){document.title=window.document['Divx'].myTimeCallback();}"
        varible += "function SoudMute(){window.document['Divx'].Mute();}"
        varible += "function SoudOn(){window.document['Divx'].UnMute();}"
        varible += "function PauseQT(){window.document['Divx'].Pause();}"
        varible += "function PlayQT(){window.document['Divx'].Play();}"
        varible += "function Fullscreen(){window.document['Divx'].GoFullscreen();}"
        varible += "function setVol(intV){window.document['Divx'].SetVolume(intV);}"
        varible += "function openFileUrl(myurl){document.title='new';window.document['Divx'].Open(myurl);}"
        varible += "function int(intV){setVol(intV);}"
        varible += "function myTimeCallback(current){}"
        ' Status events map to titles: 0 with full==1 switches to fullscreen, 2 sets 'videoend', 8
        ' 'fullscreen' and 9 'embed'; other events leave the title unchanged.
        varible += "function myStatusCallback(event){if (event==0){if (full==1){Fullscreen();};}if (event==2){document.title = 'videoend';}if (event==8){document.title = 'fullscreen';}if (event==9){document.title = 'embed';}}"
        varible += "</script>"
        Dim html7 As String = "<OBJECT id='Divx'"
        html7 += "  name='Divx' width='" & w & "' height='" & h & "' classid='clsid:67DABFBF-D0AB-41fa-9C46-CC0F21721616' codebase='http://go.divx.com/plugin/DivXBrowserPlugin.cab'><param name='src' value='"

        Dim H31 As String = "'><param name='mode' value='null'><param name='bannerEnabled' value='false'><param name='statusCallback' value='myStatusCallback'><param name='timeCallback' value='myTimeCallback'><param name='custommode' value='Stage6'><param name='minVersion' value='1.0.0' /></OBJECT>"

        Dim H32 As String = "'></OBJECT>"
        ' The encoded URL lands inside the single-quoted src value, and H31 closes that attribute,
        ' adds the remaining params and closes the OBJECT.
        Dim html4 As String = html7 & System.Net.WebUtility.HtmlEncode(url) & H31
        Dim html5 As String = "</body></Html>"
        Return (html1 & varible) & html2 & html4 & html5
    End Function
    Public Function MakeQTHtml(ByVal url As String, ByVal volume As Integer) As String
        If url.IndexOf("\") > -1 Then
            url = url.Replace("\", "/")
            url = "file://" & url
        End If
        Dim w As Integer = 320
        Dim h As Integer = 240
        If windowLarge Then
            w = midVideosize.Width
            h = midVideosize.height
        Else
            w = normalVideosize.Width
            h = normalVideosize.Height
        End If
        Console.WriteLine(url)
        Dim html1 As String = "<html><head><title>1000</title>"
        ' Every 500 ms getQtInfo runs; once the plugin status is 'Complete' it puts the remaining
        ' time (end time minus current time) in the title, which starts as 1000.
        Dim html2 As String = "</head><body leftmargin=0 marginheight=0 marginwidth=0 topmargin=0 bgcolor=black onLoad=""setInterval('getQtInfo()',500)"">"
        Dim varible As String = "<script language='JavaScript'>"
        varible += "function getQtInfo(){if (window.document['QT'].GetPluginStatus()=='Complete'){document.title=window.document['QT'].GetEndTime()-window.document['QT'].GetTime();}}"
        varible += "function SoudMute(){window.document['QT'].SetMute(1);}"
        varible += "function SoudOn(){window.document['QT'].SetMute(0);}"
        varible += "function PauseQT(){window.document['QT'].stop();}"
        varible += "function PlayQT(){window.document['QT'].play();}"
        varible += "function setVol(intV){window.document['QT'].SetVolume(intV);}"
        varible += "</script>"
        Dim html21 As String = "<EMBED name='QT'  src='"
        ' Every player height here and in the OBJECT is h + 16, so the element is 16 pixels taller
        ' than the chosen video size.
        Dim html3 As String = "' autoplay='true' controller='true' bgcolor='#000000' width='" & w & "' height='" & h + 16 & "' scale='TOFIT' scale='ASPECT' pluginspage='http://www.apple.com/qtactivex/qtplugin.cab'></EMBED></OBJECT>"
        Dim html31 As String = "' autoplay='false' controller='true' bgcolor='#000000' width='" & w & "' height='" & h + 16 & "' scale='TOFIT' scale='ASPECT' pluginspage='http://www.apple.com/qtactivex/qtplugin.cab'></EMBED></OBJECT>"
        Dim html6 As String = "<OBJECT name='QT' classid='clsid:02BF25D5-8C17-4B23-BC80-D3488ABDDC6B' type='video/quicktime' codebase='http://www.apple.com/qtactivex/qtplugin.cab' width='" & w & "' height='" & h + 16 & "'><param name='src' value='"
        Dim html7 As String = "'><param name='autoplay' value='true'><param name='scale' value='TOFIT'><param name='scale' value='ASPECT'><param name='controller' value='true'><param name='bgcolor' value='#000000'><param name='Volume' value='"
        Dim html8 As String = "'>"
        ' The URL sits inside single-quoted attributes, so it is HTML-encoded;
        ' WebUtility.HtmlEncode also turns an apostrophe into &#39;.
        Dim attrUrl As String = System.Net.WebUtility.HtmlEncode(url)
        ' The same encoded URL is written twice, as the OBJECT's src param and as the src of the
        ' EMBED nested inside it; html3 closes both elements.
        Dim html4 As String = html6 & attrUrl & html7 & volume & html8 & html21 & attrUrl & html3
        Dim html5 As String = "</body></Html>"
        Console.WriteLine((html1 & varible) & html2 & html4 & html5)
        Return (html1 & varible) & html2 & html4 & html5
    End Function
    ''' <summary>
    ''' Pumps the message loop until the browser is not busy and its ReadyState is Complete; other
    ''' UI events can run during the wait.
    ''' </summary>
    Public Sub web_ready(ByVal webbrowser As WebBrowser)
        Do While webbrowser.IsBusy
            Application.DoEvents()
        Loop
        Do While webbrowser.ReadyState <> WebBrowserReadyState.Complete
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Same wait as web_ready, writing a console marker after each of the two phases.
    ''' </summary>
    Public Sub web_ready_html(ByVal webbrowser As WebBrowser)
        Do While webbrowser.IsBusy
            Application.DoEvents()
        Loop
        Console.WriteLine("通過")
        Do While webbrowser.ReadyState <> WebBrowserReadyState.Complete
            Application.DoEvents()
        Loop
        Console.WriteLine("終了")
    End Sub
    Public Function str_head_delete(ByVal mystr As String) As String
        ' Strings of length 2 or less come back untouched, so " a" keeps its space, while "  ab"
        ' becomes "ab".
        If mystr.Length > 2 Then
            While mystr.Substring(0, 1) = Space(1)
                mystr = mystr.Substring(1, mystr.Length - 1)
                ' Leaving on an empty string keeps Substring(0, 1) from running on it, which would
                ' throw.
                If mystr = "" Then Exit While
            End While
        End If
        Return mystr
    End Function
    ''' <summary>
    ''' Strips leading full-width (U+3000) spaces instead of ASCII spaces, under the same length
    ''' rule and empty-string exit as str_head_delete.
    ''' </summary>
    Public Function str_head_delete2(ByVal mystr As String) As String
        If mystr.Length > 2 Then
            While mystr.Substring(0, 1) = "　"
                mystr = mystr.Substring(1, mystr.Length - 1)
                If mystr = "" Then Exit While
            End While
        End If
        Return mystr
    End Function
End Module
