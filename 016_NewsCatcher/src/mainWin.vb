''' <summary>
''' The TV window: the channel's list, the player and the RSS line.
''' </summary>
Public Class mainWin
    ''' <summary>The progress form that MsgFormMake shows.</summary>
    Public mform As Form

    Private Sub mainWin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RSS_listcount = -1
        RSS_timer.Start()
    End Sub

    ''' <summary>
    ''' Plays the chosen entry of NowDataFlv, the list shown, by its type.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim i As Integer = ListBox1.SelectedIndex
        If i < 0 OrElse NowDataFlv Is Nothing OrElse NowDataFlv.urlUrl Is Nothing OrElse i >= NowDataFlv.urlUrl.Length Then Exit Sub
        Dim url As String = NowDataFlv.urlUrl(i)
        title_lb.Text = NowDataFlv.title(i)
        Select Case LCase(NowDataFlv.urlType(i))
            Case "flv"
                Webbr.DocumentText = MakeFlvHtml()
                web_ready_html(Webbr)
                Load_Flv(url)
            Case "flvfile"
                Webbr.DocumentText = MakeFlvHtml()
                web_ready_html(Webbr)
                Load_Flvfile(url)
            Case "qt"
                Webbr.DocumentText = MakeQTHtml(url, 100)
            Case "divx", "divxfile"
                Webbr.DocumentText = MakedivxHtml(url, 100, 0)
            Case Else
                Webbr.Navigate(url)
        End Select
    End Sub

    ''' <summary>
    ''' Shows the next item of the current feed; past its last item the next feed in RSS_list is
    ''' read. A feed that can't be read is skipped.
    ''' </summary>
    Private Sub RSS_timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RSS_timer.Tick
        If RSS_list Is Nothing Then Exit Sub
        Dim tries As Integer = 0
        Do While RSS_listcount < 0 OrElse myRSS_READR.sub_title Is Nothing OrElse RSS_count >= myRSS_READR.sub_title.Length
            If tries = RSS_list.Length Then Exit Sub
            tries += 1
            RSS_listcount = (RSS_listcount + 1) Mod RSS_list.Length
            Try
                readingRSS(RSS_list(RSS_listcount))
            Catch ex As Exception
                Console.WriteLine("RSS: " & ex.Message)
            End Try
        Loop
        rss_lb.Text = myRSS_READR.sub_title(RSS_count) & "　" & myRSS_READR.sub_text(RSS_count)
        RSS_count += 1
    End Sub
End Class
