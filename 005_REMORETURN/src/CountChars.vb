' Acts as a plugin that finds the index file written by one of three commuter tools and turns its
' RSS items into a returnData for the host. GetData probes six paths in a fixed order and hands
' the first one that exists to RSS_url.load. It then copies each item's title and link into
' parallel arrays and tags media items by file extension. When no path exists, it shows a message
' box and returns a record with an empty url.
Imports System
Imports System.IO
Imports System.Xml
Imports CatchPlugin

Public Class CountChars
    Implements CatchPlugin.IPlugin

    Public ReadOnly Property Name() As String Implements CatchPlugin.IPlugin.Name
        Get
            Return "通勤ツール(RSSメディア)"
        End Get
    End Property

    Public ReadOnly Property GetData() As CatchPlugin.returnData Implements CatchPlugin.IPlugin.GetData
        Get


            Dim myShell As New CatchPlugin.SheradCmd
            Dim myReternData As New CatchPlugin.returnData()
            Dim myStr As String
            Dim index As Integer = -1

            Dim tuukinpath As String = ""

            myReternData.name = "通勤ツール(RSSメディア)"

            ' The base for the first three probes is the parent of the current working directory,
            ' so the result depends on where the host was started.
            myStr = Directory.GetParent(Directory.GetCurrentDirectory).ToString '上のフォルダの通勤ツールを探しに行く


            Dim tuukin_path0 As String = myStr & "\通勤テキストコレクター\RSSmediaTemp\indexmedia.xml"
            Dim tuukin_path1 As String = myStr & "\通勤PSPマネージャー\RSSmediaTemp\indexmedia.xml"
            Dim tuukin_path2 As String = myStr & "\通勤iPod\RSSmediaTemp\indexmedia.xml"

            Dim tuukin_path As String = "C:\Program Files\QuateRix\通勤テキストコレクター\RSSmediaTemp\indexmedia.xml"

            Dim tuukin_path3 As String = "C:\Program Files\QuateRix\通勤PSPマネージャー\RSSmediaTemp\indexmedia.xml"

            Dim tuukin_path4 As String = "C:\Program Files\QuateRix\通勤iPod\RSSmediaTemp\indexmedia.xml"

            ' The order sets priority: the three folders beside the working directory beat the
            ' three fixed install paths, and each group is tried in the listed order. Later code
            ' reads index only to see whether anything was found.
            If File.Exists(tuukin_path0) Then
                index = 1
                tuukinpath = tuukin_path0
            ElseIf File.Exists(tuukin_path1) Then
                index = 2
                tuukinpath = tuukin_path1
            ElseIf File.Exists(tuukin_path2) Then
                index = 3
                tuukinpath = tuukin_path2
            ElseIf File.Exists(tuukin_path) Then
                index = 4
                tuukinpath = tuukin_path
            ElseIf File.Exists(tuukin_path3) Then
                index = 5
                tuukinpath = tuukin_path3
            ElseIf File.Exists(tuukin_path4) Then
                index = 6
                tuukinpath = tuukin_path4
            End If
            If index > 0 Then


                Dim myRSS_ As New RSS_url
                myRSS_.url = tuukinpath
                myRSS_.load()

                ' A fresh record replaces the one created above, so a found file yields the
                ' shorter name while the not-found branch keeps the full name. url becomes the
                ' folder that holds the index file.
                myReternData = New CatchPlugin.returnData
                myReternData.name = "通勤ツール"
                myReternData.url = Path.GetDirectoryName(tuukinpath)
                For i As Integer = 0 To myRSS_.sub_title.Length - 1
                    ' The five arrays grow together so that every index i describes one item. With
                    ' zero items the loop never runs, and the arrays stay as returnData created
                    ' them.
                    ReDim Preserve myReternData.title(i)
                    ReDim Preserve myReternData.urlUrl(i)
                    ReDim Preserve myReternData.urlUrl2(i)
                    ReDim Preserve myReternData.urlDete(i)
                    ReDim Preserve myReternData.urlType(i)
                    myReternData.title(i) = myRSS_.sub_title(i)
                    myReternData.urlUrl(i) = myRSS_.sub_link(i)
                    myReternData.urlUrl2(i) = myRSS_.sub_link(i)
                    myReternData.urlDete(i) = ""
                    Console.WriteLine(myRSS_.media_type(i))
                    If (Path.GetFileName(myRSS_.sub_link(i)).ToLower.IndexOf(".mp4") > -1 Or Path.GetFileName(myRSS_.sub_link(i)).ToLower.IndexOf(".m4v") > -1) Then
                        myReternData.urlType(i) = "QT"
                    End If
                    If (Path.GetFileName(myRSS_.sub_link(i)).ToLower.IndexOf(".mp3") > -1) Then

                        myReternData.urlType(i) = "mp3"

                    End If
                    Console.WriteLine(myReternData.urlType(i))
                Next


            Else
                myReternData.url = ""
                MsgBox("通勤ツールは見つかりませんでした")
            End If


            Return myReternData
        End Get
    End Property
End Class
