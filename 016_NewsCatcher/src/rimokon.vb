Imports System.IO
Imports CatchPlugin

''' <summary>
''' The remote: channel buttons 1 to 12, the channel list, the player's controls and my channel.
''' </summary>
Public Class rimokon

    Private Sub rimokon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadChannels()
        For i As Integer = 0 To chSum
            Dim bt As New Button
            bt.Text = CStr(i + 1)
            bt.Tag = i
            bt.Size = New Size(40, 24)
            AddHandler bt.Click, AddressOf ch_bt_Click
            ch_Pn.Controls.Add(bt)
        Next
        For Each ch As sheardVars.nchData In nchs
            chList.Items.Add(ch.Fname)
        Next
        Me.TopMost = TopWindows
        mainWin.TopMost = TopWindows
        mainWin.Show()
    End Sub

    ''' <summary>
    ''' Each type in a DLL of the plugins folder that implements IPlugin becomes a channel, then each
    ''' plugins\nch\*.nch file. The slots are then bound to them by name from old_CH; a slot name
    ''' with neither gets a channel with no plugin, so that the ini keeps it.
    ''' </summary>
    Public Sub loadChannels()
        Dim chs As New List(Of sheardVars.nchData)
        Dim dir As String = Path.Combine(myCurrentDirectory, "plugins")
        If Directory.Exists(dir) Then
            For Each dll As String In Directory.GetFiles(dir, "*.dll")
                Try
                    For Each t As Type In Reflection.Assembly.LoadFrom(dll).GetTypes()
                        If t.IsClass AndAlso Not t.IsAbstract AndAlso GetType(IPlugin).IsAssignableFrom(t) Then
                            Dim plugin As IPlugin = CType(Activator.CreateInstance(t), IPlugin)
                            chs.Add(New sheardVars.nchData With {.Fname = plugin.Name, .plugin = plugin})
                        End If
                    Next
                Catch ex As Exception
                    Console.WriteLine(dll & ": " & ex.Message)
                End Try
            Next
        End If
        plugincount = chs.Count
        dir = Path.Combine(dir, "nch")
        If Directory.Exists(dir) Then
            For Each nch As String In Directory.GetFiles(dir, "*.nch")
                chs.Add(New sheardVars.nchData With {.Fname = Path.GetFileNameWithoutExtension(nch), .url = File.ReadAllLines(nch).FirstOrDefault()})
            Next
        End If
        ReDim select_Ch(chSum)
        For i As Integer = 0 To chSum
            Dim name As String = old_CH(i)
            select_Ch(i) = chs.FindIndex(Function(ch) ch.Fname = name)
            If select_Ch(i) < 0 Then
                chs.Add(New sheardVars.nchData With {.Fname = name})
                select_Ch(i) = chs.Count - 1
            End If
        Next
        nchs = chs.ToArray()
    End Sub

    Private Sub ch_bt_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        NowcH = CInt(CType(sender, Button).Tag)
        showChannel(select_Ch(NowcH))
    End Sub

    ''' <summary>
    ''' Tunes the current slot to the channel chosen in the list.
    ''' </summary>
    Private Sub chList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chList.SelectedIndexChanged
        select_Ch(NowcH) = chList.SelectedIndex
        showChannel(chList.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Lists channel nchs(index) in the TV window: a plugin's GetData, or an nch file's page through
    ''' FlvListMake. A channel with neither lists nothing.
    ''' </summary>
    Public Sub showChannel(ByVal index As Integer)
        Dim ch As sheardVars.nchData = nchs(index)
        mainWin.ListBox1.Items.Clear()
        If ch.url IsNot Nothing Then
            FlvListMake(ch.url)
            Exit Sub
        End If
        NowData = New returnData
        NowData.name = ch.Fname
        If ch.plugin IsNot Nothing Then NowData = ch.plugin.GetData
        NowDataFlv = NowData
        If NowData.title IsNot Nothing Then mainWin.ListBox1.Items.AddRange(NowData.title)
        mainWin.mainWin_Lb.Text = "【" & NowData.name & "】"
        cHname = mainWin.mainWin_Lb.Text
        mainWin.title_lb.Text = NowData.name
        cHURL = NowData.url
        mainWin.url_bt.Text = cHURL
        Captionlb.Text = NowcH + 1 & "ch" & mainWin.mainWin_Lb.Text
    End Sub

    ''' <summary>
    ''' A page's video links, as FlvListMake gathers them: an address that came earlier is dropped,
    ''' and the titles lose their leading spaces, half-width and full-width.
    ''' </summary>
    Public Function relist(ByVal data As returnData) As returnData
        Dim list As New returnData
        list.name = data.name
        list.url = data.url
        Dim n As Integer = 0
        For i As Integer = 0 To data.title.Length - 1
            If Array.IndexOf(data.urlUrl, data.urlUrl(i)) = i Then
                ReDim Preserve list.title(n)
                ReDim Preserve list.urlUrl(n)
                ReDim Preserve list.urlUrl2(n)
                ReDim Preserve list.urlDete(n)
                ReDim Preserve list.urlType(n)
                list.title(n) = str_head_delete2(str_head_delete(data.title(i)))
                list.urlUrl(n) = data.urlUrl(i)
                list.urlUrl2(n) = data.urlUrl2(i)
                list.urlDete(n) = data.urlDete(i)
                list.urlType(n) = data.urlType(i)
                n += 1
            End If
        Next
        Return list
    End Function

    Private Sub play_bt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles play_bt.Click
        Flv_play()
    End Sub

    Private Sub pause_bt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pause_bt.Click
        Flv_pause()
    End Sub

    Private Sub vol_tb_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vol_tb.ValueChanged
        Flv_vol(vol_tb.Value)
    End Sub

    ''' <summary>
    ''' Lists my channel, the saved links, in the TV window.
    ''' </summary>
    Public Sub showMyChannel()
        If saveFlv Is Nothing Then saveFlv = New returnData
        NowData = saveFlv
        NowDataFlv = saveFlv
        mainWin.ListBox1.Items.Clear()
        If saveFlv.title IsNot Nothing Then mainWin.ListBox1.Items.AddRange(saveFlv.title)
        mainWin.mainWin_Lb.Text = "【マイチャンネル】"
        Captionlb.Text = mainWin.mainWin_Lb.Text
    End Sub

    Private Sub my_bt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles my_bt.Click
        showMyChannel()
    End Sub

    Private Sub add_bt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_bt.Click
        showMyChannel()
        FlvlistAdd(url_tb.Text)
    End Sub

    Private Sub file_bt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles file_bt.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            showMyChannel()
            FileAdd(OpenFileDialog1.FileName)
        End If
    End Sub
End Class
