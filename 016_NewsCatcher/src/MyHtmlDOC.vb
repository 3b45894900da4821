''' <summary>
''' Loads the page at myUrl into MyHTMLdoc and its markup into MyHTMLtext.
''' </summary>
Public Class MyHtmlDOC
    Public myUrl As String
    Public MyHTMLdoc As HtmlDocument
    Public MyHTMLtext As String

    ''' <summary>
    ''' Shows the progress form while the page loads. Escape stops the wait and leaves MyHTMLdoc
    ''' Nothing.
    ''' </summary>
    Public Sub WebformDoc()
        MsgFormMake("ページを読み込み中です")
        Dim web As New WebBrowser()
        web.Navigate(myUrl)
        Do While web.ReadyState <> WebBrowserReadyState.Complete
            Application.DoEvents()
            If msgFormActive = False Then
                MsgFormDispose()
                Exit Sub
            End If
        Loop
        MyHTMLdoc = web.Document
        MyHTMLtext = web.DocumentText
        MsgFormDispose()
    End Sub
End Class
