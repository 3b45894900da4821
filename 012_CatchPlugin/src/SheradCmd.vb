' Fetches web pages and cuts text out of them. getHtmlDoc loads a page in a WebBrowser control and
' waits in web_ready, which pumps the message loop, until loading finishes. load_text downloads
' raw text with a named encoding. SepSering and SepSering_end then take the text between two
' markers, or after one marker.
Imports System.Windows.Forms

Public Class SheradCmd
    Function getHtmlDoc(ByVal myurl As String) As HtmlDocument
        Dim webBrowser1 As New WebBrowser()

        'Url 属性にロードするページの URL を指定
        webBrowser1.Url = New Uri(myurl)

        '新しいページのロードを待機
        web_ready(webBrowser1)

        Return webBrowser1.Document
    End Function


    Public Function load_text(ByVal myurl As String, ByVal mojicode As String) As String
        Dim webReq As System.Net.WebRequest = System.Net.WebRequest.Create(myurl)
        '既定の資格情報が要求された時、それを送信する
        webReq.Credentials = System.Net.CredentialCache.DefaultCredentials
        ' Timeout is in milliseconds, so the request gives up after 8 seconds.
        webReq.Timeout = 8000
        Dim webRes As System.Net.HttpWebResponse = Nothing
        Try
            ' Only this exact spelling is rewritten; any other name goes to Encoding.GetEncoding
            ' as given.
            If mojicode = "Shift_JIS" Then
                mojicode = "SHIFT_JIS"
            End If
            webRes = _
                DirectCast(webReq.GetResponse(), System.Net.HttpWebResponse)
            Console.WriteLine(webRes.StatusDescription + "1回目")
            Dim resStream As System.IO.Stream = webRes.GetResponseStream()
            Dim sr As New System.IO.StreamReader(resStream, _
            System.Text.Encoding.GetEncoding(mojicode))
            Dim returns As String = sr.ReadToEnd()
            load_text = returns   'ページの内容を返す
            sr.Close()
            resStream.Close()
            webRes.Close()
        Catch ex As Exception
            Console.WriteLine("ツナガラナイ")
            Return ""
        Finally
            If webRes IsNot Nothing Then webRes.Close()
        End Try
    End Function

    Sub web_ready(ByVal webbrowser As WebBrowser)
        While webbrowser.IsBusy '準備ができていない
            Application.DoEvents()  'ほかの処理を実施
        End While
        ' Both loops call DoEvents so the control can process its load events on this same thread.
        While webbrowser.ReadyState <> WebBrowserReadyState.Complete
            Application.DoEvents()  'ほかの処理を実施
        End While
    End Sub

    Function SepSering(ByVal str As String, ByVal strFirst As String, ByVal strSecond As String) As String
        Dim lFirst As Integer
        Dim lSecond As Integer
        lFirst = str.IndexOf(strFirst)
        If lFirst > -1 Then lSecond = str.IndexOf(strSecond, lFirst + strFirst.Length)   'strFirst後の end の位置を入手
        ' Keeps the text strictly between strFirst and the next strSecond after it, e.g. "a[bc]d"
        ' with "[" and "]" gives lFirst 1, lSecond 4, Substring(2, 2) = "bc"; a missing marker
        ' gives "".
        If (lFirst > -1 And lSecond > lFirst) Then
            str = str.Substring(lFirst + strFirst.Length, lSecond - lFirst - strFirst.Length)
        Else
            str = ""
        End If
        Return str
    End Function

    Function SepSering_end(ByVal str As String, ByVal strFirst As String) As String
        Dim lFirst As Integer
        Dim lSecond As Integer
        lFirst = str.IndexOf(strFirst)
        lSecond = str.Length() - 1   '文字列の最後の位置を入手
        ' Keeps everything after strFirst to the end, e.g. "k=val" with "=" gives lFirst 1,
        ' lSecond 4, Substring(2, 3) = "val"; if the marker is absent or is the last character,
        ' the result is "".
        If (lFirst > -1 And lSecond > lFirst) Then
            str = str.Substring(lFirst + strFirst.Length, lSecond - lFirst - strFirst.Length + 1)
        Else
            str = ""
        End If
        Return str
    End Function
End Class
