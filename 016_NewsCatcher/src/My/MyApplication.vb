' Reads the settings file newschacher.ini in myCurrentDirectory into shared sheardVars fields and
' SAPI.SAPIVoice at startup, and writes the same key=value format back at shutdown. Startup first
' flags Windows NT 6.x systems. On other systems it deletes three plugin files, creates a default
' settings file if none exists, loads it, and migrates settings whose stored version is below
' "080". loadData and saveData must agree on key names and on the five-field "|" layout of myCh
' lines, and both use Encoding.Default.
Namespace My
Partial Class MyApplication

    ''' <summary>
    ''' Rewrites the settings file from the in-memory channel selection, RSS list, saved videos,
    ''' voice and window setting when the application exits.
    ''' </summary>
    Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
        saveData()
    End Sub
    Private Sub DeleDLL()
        ' Depends on Startup setting OSvista before this runs; on Windows NT 6.x the three files
        ' are kept, elsewhere each is deleted if present.
        If sheardVars.OSvista = False Then
            Dim sDllPath As String = sheardVars.myCurrentDirectory & "\plugins\00_通勤テキストforExcelSpeach.dll"
            If System.IO.File.Exists(sDllPath) Then
                'Dllを削除
                System.IO.File.Delete(sDllPath)
            End If

            ' Removing both the .txt and .nch forms here, before the migration in Startup, means
            ' neither can be renamed into a .nch later in the same startup.
            sDllPath = sheardVars.myCurrentDirectory & "\plugins\nch\MemphisSmoothJazz.txt"
            If System.IO.File.Exists(sDllPath) Then
                System.IO.File.Delete(sDllPath)
            End If
            sDllPath = sheardVars.myCurrentDirectory & "\plugins\nch\MemphisSmoothJazz.nch"
            If System.IO.File.Exists(sDllPath) Then
                System.IO.File.Delete(sDllPath)
            End If
        End If
    End Sub


    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        sheardVars.chekTime = Now
        ' OSVersion.ToString yields text such as "Microsoft Windows NT 6.1..." so any 6.x version
        ' sets the flag, while other versions leave OSvista unchanged.
        If System.Environment.OSVersion.ToString().IndexOf("Windows NT 6") > -1 Then
            sheardVars.OSvista = True
        End If

        Dim dataf As String = sheardVars.myCurrentDirectory & "\newschacher.ini"
        ' Order matters: OSvista must be set before DeleDLL reads it, and the default file must
        ' exist before loadData so a first run still gets channels, feeds and sample myCh entries.
        DeleDLL()

        If Not System.IO.File.Exists(dataf) Then
            makeIniFile()
        End If
        loadData()
        ' This is a string comparison, not a numeric one: "075" < "080" is True and runs the
        ' migration, but "75" compares greater because "7" > "0", so it skips it.
        If sheardVars.oldversion < "080" Then
            Console.WriteLine("前のバージョン：" & sheardVars.oldversion)
            ' Makes sure the default feed URL is in RSS_list: a new one-element list when none was
            ' loaded, otherwise appended once at the end if no entry matches exactly.
            If sheardVars.RSS_list Is Nothing Then
                ReDim sheardVars.RSS_list(0)
                sheardVars.RSS_list(0) = "http://www.rss-provider.example/rss/index.xml"
            Else
                Dim len As Integer = sheardVars.RSS_list.Length
                Dim flg As Boolean = False
                For i As Integer = 0 To len - 1
                    If sheardVars.RSS_list(i) = "http://www.rss-provider.example/rss/index.xml" Then
                        flg = True
                    End If
                Next
                If flg = False Then
                    ' ReDim Preserve to upper bound len adds one slot; e.g. with 2 feeds the array
                    ' becomes length 3 and the URL goes to index 2.
                    ReDim Preserve sheardVars.RSS_list(len)
                    sheardVars.RSS_list(len) = "http://www.rss-provider.example/rss/index.xml"
                End If
            End If


            ' Built from the executing assembly's folder rather than myCurrentDirectory, so this
            ' lookup and the rest of the file only use the same plugins folder when the two
            ' directories coincide.
            Dim nchdir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            nchdir = nchdir & "\plugins\nch"

            '指定されたフォルダが存在するか調べる
            If System.IO.Directory.Exists(nchdir) = False Then
                MessageBox.Show("nchフォルダ""" & nchdir & """が見つかりませんでした。")
            Else
                Dim myFiles() As String = System.IO.Directory.GetFiles(nchdir, "*.txt")



                Dim beCh As Integer = sheardVars.plugincount
                For index As Integer = 0 To myFiles.Length - 1
                    ' For each foo.txt, if foo.nch already exists the .txt is deleted, otherwise
                    ' it is renamed to foo.nch; a failing Delete or Move throws and stops the
                    ' loop.
                    If System.IO.File.Exists(System.IO.Path.GetDirectoryName(myFiles(index)) & "\" & System.IO.Path.GetFileNameWithoutExtension(myFiles(index)) & ".nch") Then
                        System.IO.File.Delete(myFiles(index))
                        Console.WriteLine("消去")
                    Else
                        Console.WriteLine("消去")
                        System.IO.File.Move(myFiles(index), System.IO.Path.GetDirectoryName(myFiles(index)) & "\" & System.IO.Path.GetFileNameWithoutExtension(myFiles(index)) & ".nch")
                    End If
                Next
            End If
        End If
    End Sub
    Private Sub makeIniFile()
        ' Writes channel slots 0 to 11, two feeds, three sample myCh entries and Voice=on but no
        ' windowLevel, so TopWindows keeps its current value on the first load.
        Dim sw As New System.IO.StreamWriter(sheardVars.myCurrentDirectory & "\newschacher.ini", False, System.Text.Encoding.Default)
        sw.WriteLine("updateday=" & Now)
        sw.WriteLine("version=" & sheardVars.version)

        sw.WriteLine("0=NHKニュース")
        sw.WriteLine("1=yahoo!ニュース - 動画")
        sw.WriteLine("2=NHKラジオニュース")
        sw.WriteLine("3=NNNニュース")
        sw.WriteLine("4=j-wave")
        sw.WriteLine("5=JNNニュース")
        sw.WriteLine("6=so-net(新着おすすめ)")
        sw.WriteLine("7=FNNニュース")
        sw.WriteLine("8=so-net(映画・ドラマ)")
        sw.WriteLine("9=ANNニュース")
        sw.WriteLine("10=通勤テキストリーダー")
        sw.WriteLine("11=通勤ツール(RSSメディア)")

        sw.WriteLine("RSS=http://www.rss-provider.example/rss/index.xml")
        sw.WriteLine("RSS=http://www3.asahi.com/rss/index.rdf")


        ' Fields are title|url|url2|date|type; the date is empty here, giving "||", and loadData
        ' still needs all five fields present.
        sw.WriteLine("myCh=YouTube - アシモ事故|http://www.youtube.com/watch?v=0xhTa_pgSEU|http://www.youtube.com/watch?v=0xhTa_pgSEU||FLV")
        sw.WriteLine("myCh=YouTube - これ作った人神！！アニメーター対アニメーション！|http://www.youtube.com/watch?v=MKFZfY9FtFQ|http://www.youtube.com/watch?v=MKFZfY9FtFQ||FLV")
        sw.WriteLine("myCh=YouTube - pipedream|http://www.youtube.com/watch?v=mpc9Hh1uMgg|http://www.youtube.com/watch?v=mpc9Hh1uMgg||FLV")


        sw.WriteLine("Voice=on")


        sw.Close()
    End Sub

    Public Sub saveData()
        ' Overwrites the whole file. select_Ch and each nchs entry it points to must be set, or
        ' Length or Fname throws before the file is complete; with no RSS_list no RSS line is written.
        Dim sw As New System.IO.StreamWriter(sheardVars.myCurrentDirectory & "\newschacher.ini", False, System.Text.Encoding.Default)
        sw.WriteLine("updateday=" & Now)
        ' The version written here is what loadData later reads into oldversion, so after one save
        ' the migration check compares against this program's version.
        sw.WriteLine("version=" & sheardVars.version)
        Dim i, j, k As Integer
        Dim title As String
        ' Slot i is saved as "i=" plus the Fname of nchs(select_Ch(i)); loadData maps only keys
        ' "0" to "11" back into old_CH, so further slots are written but not read back.
        For i = 0 To sheardVars.select_Ch.Length - 1
            sw.WriteLine(i & "=" & sheardVars.nchs(sheardVars.select_Ch(i)).Fname)
            Console.WriteLine("ch" & (i + 1) & ":" & sheardVars.nchs(sheardVars.select_Ch(i)).Fname)
        Next
        If sheardVars.RSS_list IsNot Nothing Then
            For j = 0 To sheardVars.RSS_list.Length - 1
                sw.WriteLine("RSS=" & sheardVars.RSS_list(j))
                Console.WriteLine("RSS=" & sheardVars.RSS_list(j))
            Next
        End If
        If sheardVars.saveFlv IsNot Nothing AndAlso sheardVars.saveFlv.title IsNot Nothing Then
            With sheardVars.saveFlv
                For k = 0 To sheardVars.saveFlv.title.Length - 1
                    ' Pipes in the title become "-" so the line still splits into exactly five
                    ' fields on load; the URL, date and type fields are written unchanged.
                    title = sheardVars.saveFlv.title(k).Replace("|", "-")
                    sw.WriteLine("myCh=" & title & "|" & sheardVars.saveFlv.urlUrl(k) & "|" & sheardVars.saveFlv.urlUrl2(k) & "|" & sheardVars.saveFlv.urlDete(k) & "|" & sheardVars.saveFlv.urlType(k))
                    Console.WriteLine("myCh=" & sheardVars.saveFlv.title(k) & "|" & sheardVars.saveFlv.urlUrl(k) & "|" & sheardVars.saveFlv.urlUrl2(k) & "|" & sheardVars.saveFlv.urlDete(k) & "|" & sheardVars.saveFlv.urlType(k))
                Next
            End With
        End If
        sw.WriteLine("Voice=" & SAPI.SAPIVoice)
        ' TopWindows is written as Boolean text "True" or "False", which CBool in loadData
        ' converts back.
        sw.WriteLine("windowLevel=" & sheardVars.TopWindows)
        Console.WriteLine("保存しています")
        sw.Close()
    End Sub

    Private Sub loadData()
        ' old_CH gets chSum+1 slots, each defaulting to "NHKニュース", before the file check, so it is
        ' filled even with no settings file; keys "0" to "11" need chSum of at least 11.
        ReDim sheardVars.old_CH(sheardVars.chSum)
        Dim data As sheardVars.nchData
        Dim sr As System.IO.StreamReader
        Dim line As String
        Dim i As Integer
        Dim key As Object
        Dim value As String
        Dim pos, start, count As Integer
        Dim items() As String
        Dim itemCount As Integer
        Dim items2() As String
        Dim m As Integer
        For i = 0 To sheardVars.old_CH.Length - 1
            sheardVars.old_CH(i) = "NHKニュース"
        Next
        If Not System.IO.File.Exists(sheardVars.myCurrentDirectory & "\newschacher.ini") Then
            Exit Sub
        End If
        sr = New System.IO.StreamReader(sheardVars.myCurrentDirectory & "\newschacher.ini", System.Text.Encoding.Default)
        line = sr.ReadLine()
        data = New sheardVars.nchData()
        Do While line IsNot Nothing
            key = line.Replace(Space(1), "").Replace("　", "").Replace(vbTab, "")
            value = line
            pos = key.IndexOf("=", 0, key.Length)
            ' With no "=" or with "=" first, the whole stripped line stays the key and the whole
            ' line the value, so a bare "version" line sets oldversion to "version".
            If pos > 0 Then
                key = key.Substring(0, pos)
                start = value.IndexOf("=", 0, value.Length) + 1
                value = value.Substring(start, value.Length - start)
            End If
            Select Case key
                Case "version"
                    sheardVars.oldversion = value
                Case "0"
                    sheardVars.old_CH(0) = value
                Case "1"
                    sheardVars.old_CH(1) = value
                Case "2"
                    sheardVars.old_CH(2) = value
                Case "3"
                    sheardVars.old_CH(3) = value
                Case "4"
                    sheardVars.old_CH(4) = value
                Case "5"
                    sheardVars.old_CH(5) = value
                Case "6"
                    sheardVars.old_CH(6) = value
                Case "7"
                    sheardVars.old_CH(7) = value
                Case "8"
                    sheardVars.old_CH(8) = value
                Case "9"
                    sheardVars.old_CH(9) = value
                Case "10"
                    sheardVars.old_CH(10) = value
                Case "11"
                    sheardVars.old_CH(11) = value
                Case "RSS"
                    ' Each RSS line appends one entry in file order; duplicates are kept.
                    If sheardVars.RSS_list Is Nothing Then
                        ReDim sheardVars.RSS_list(0)
                        sheardVars.RSS_list(0) = value
                    Else
                        count = sheardVars.RSS_list.Length
                        ReDim Preserve sheardVars.RSS_list(count)
                        sheardVars.RSS_list(count) = value
                    End If
                Case "Voice"
                    SAPI.SAPIVoice = value
                Case "windowLevel"
                    ' CBool throws for text that is neither a Boolean nor a number, which stops
                    ' loading at this line.
                    sheardVars.TopWindows = CBool(value)
                Case "myCh"
                    ' Five parallel arrays grow together, so index k describes one saved video in
                    ' all of them; a line with fewer than five "|" fields throws on indexing.
                    If sheardVars.saveFlv Is Nothing Then
                        sheardVars.saveFlv = New CatchPlugin.returnData()
                    End If
                    If sheardVars.saveFlv.title Is Nothing Then
                        items = value.Split("|"c)
                        ' ReDim Preserve on arrays that are still Nothing creates one-element
                        ' arrays, so this branch differs from the Else branch only in its starting
                        ' size.
                        ReDim Preserve sheardVars.saveFlv.title(0)
                        ReDim Preserve sheardVars.saveFlv.urlUrl(0)
                        ReDim Preserve sheardVars.saveFlv.urlUrl2(0)
                        ReDim Preserve sheardVars.saveFlv.urlDete(0)
                        ReDim Preserve sheardVars.saveFlv.urlType(0)
                        sheardVars.saveFlv.title(0) = items(0)
                        sheardVars.saveFlv.urlUrl(0) = items(1)
                        sheardVars.saveFlv.urlUrl2(0) = items(2)
                        sheardVars.saveFlv.urlDete(0) = items(3)
                        sheardVars.saveFlv.urlType(0) = items(4)
                    Else
                        items2 = value.Split("|"c)
                        ' title.Length is the next free index; e.g. after two entries itemCount is
                        ' 2 and each array grows to three elements.
                        itemCount = sheardVars.saveFlv.title.Length
                        ReDim Preserve sheardVars.saveFlv.title(itemCount)
                        ReDim Preserve sheardVars.saveFlv.urlUrl(itemCount)
                        ReDim Preserve sheardVars.saveFlv.urlUrl2(itemCount)
                        ReDim Preserve sheardVars.saveFlv.urlDete(itemCount)
                        ReDim Preserve sheardVars.saveFlv.urlType(itemCount)
                        sheardVars.saveFlv.title(itemCount) = items2(0)
                        sheardVars.saveFlv.urlUrl(itemCount) = items2(1)
                        sheardVars.saveFlv.urlUrl2(itemCount) = items2(2)
                        sheardVars.saveFlv.urlDete(itemCount) = items2(3)
                        sheardVars.saveFlv.urlType(itemCount) = items2(4)
                    End If
            End Select
            line = sr.ReadLine()
        Loop
        sr.Close()
        For m = 0 To sheardVars.old_CH.Length - 1
            Console.WriteLine(sheardVars.old_CH(m))
        Next
    End Sub
End Class
End Namespace
