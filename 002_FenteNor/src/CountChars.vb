''' <summary>
''' Fetches a Shift_JIS sports listing page and turns each line carrying both movie markers into one
''' program entry, stored across parallel returnData arrays that share an index.
''' </summary>
Public Class CountChars
    Implements CatchPlugin.IPlugin
    '-----このプラグインの名称-----
    Public ReadOnly Property Name() As String Implements CatchPlugin.IPlugin.Name
        Get
            Return "so-net(スポーツ)"
        End Get
    End Property

    '-----メイン処理-----
    Public ReadOnly Property GetData() As CatchPlugin.returnData Implements CatchPlugin.IPlugin.GetData
        Get
            Dim r_text As String
            Dim line_no As Integer
            Dim my_cnt As Integer
            Dim r_title As String
            Dim r_href As String
            Dim o_SheradCmd As New CatchPlugin.SheradCmd
            Dim o_returnData As New CatchPlugin.returnData
            Dim org_url As String = "http://www.so-net.ne.jp/streaming/"

            '-----プラグイン名と告知URLを設定-----
            o_returnData.name = Name
            o_returnData.url = org_url

            '-----番組表エリアを取得-----
            r_text = o_SheradCmd.load_text("http://www.so-net.ne.jp/streaming/sports/data.html", "SHIFT_JIS")
            Dim line() As String = r_text.Split(ControlChars.Lf)
            my_cnt = 0
            For line_no = 0 To line.Length - 1
                Console.WriteLine(line(line_no))
                ' Both markers must sit on the same line; the path and text are then cut from
                ' between their quoted delimiters.
                If line(line_no).LastIndexOf("movieID:") > -1 And line(line_no).LastIndexOf("moviePath:") > -1 Then
                    r_href = o_SheradCmd.SepSering(line(line_no), "moviePath:'", "',")
                    r_title = o_SheradCmd.SepSering(line(line_no), "movieText:'", "',")
                    Console.WriteLine(r_href & "------" & r_title)

                    ' All five arrays grow together to my_cnt+1 so one index stays aligned across
                    ' them; the third match, with my_cnt at 2, leaves each array three long.
                    ReDim Preserve o_returnData.title(my_cnt)
                    ReDim Preserve o_returnData.urlDete(my_cnt)
                    ReDim Preserve o_returnData.urlUrl(my_cnt)
                    ReDim Preserve o_returnData.urlUrl2(my_cnt)
                    ReDim Preserve o_returnData.urlType(my_cnt)
                    o_returnData.title(my_cnt) = r_title
                    ' The line carries no date, so the date field is left empty.
                    o_returnData.urlDete(my_cnt) = ""

                    o_returnData.urlUrl(my_cnt) = r_href
                    ' The same path fills both URL fields.
                    o_returnData.urlUrl2(my_cnt) = r_href
                    o_returnData.urlType(my_cnt) = "asx"

                    my_cnt = my_cnt + 1
                End If
            Next line_no
            ' Name and url are set before the scan, so they are returned even when no line
            ' matches.
            Return o_returnData
        End Get
    End Property

End Class
