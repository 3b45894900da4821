' Builds the data for a news-video plugin by loading the news page as an HTML document and
' scanning its links. Each link that shows the player image and opens a popup window becomes one
' entry in the returned data, with an .asx stream URL and a title taken from the nearby markup.
Imports System.Windows.Forms
Imports CatchPlugin


Public Class CountChars

    Implements IPlugin

    Public ReadOnly Property Name() As String Implements IPlugin.Name

        Get
            Return "NNNニュース"
        End Get
    End Property

    Public ReadOnly Property GetData() As returnData Implements IPlugin.GetData
        Get

            Dim ss As New SheradCmd
            Dim rd As New returnData
            Dim htm As String
            Dim i As Integer
            Dim plus As Integer
            Dim doc As HtmlDocument
            Dim Url As String
            Dim cnt As Integer
            Dim title1 As String
            Dim url1 As String


            Url = "http://www.ntv.co.jp/news/"
            rd.name = "NNNニュース"
            rd.url = Url

            htm = ss.load_text(Url, "UTF-8")
            doc = ss.getHtmlDoc(Url)

            cnt = 0
            ' Records in plus the index of the first link whose text contains the list marker;
            ' links with no text are skipped.
            For i = 0 To doc.Links.Count - 1
                If Not (doc.Links(i).InnerText Is Nothing) Then


                    If doc.Links(i).InnerText.IndexOf("特集一覧へ") > -1 Then
                        plus = i
                        Exit For
                    End If

                End If
            Next

            cnt = 0
            For i = 0 To doc.Links.Count - 1

                ' Only links that both show the player image and open a popup window are turned
                ' into entries.
                If doc.Links(i).InnerHtml.IndexOf("images/wmp300.gif") > -1 Then
                    If doc.Links(i).OuterHtml.ToString.IndexOf("MM_openBrWindow('") > -1 Then
                        ' SepSering's result for the "cgi?movie=" and ".cgi." markers goes between
                        ' the asx folder and the "_300k.asx" suffix.
                        url1 = "http://www.ntv.co.jp/news/asx/" & ss.SepSering(doc.Links(i).OuterHtml.ToString, "cgi?movie=", ".cgi.") & "_300k.asx"

                        ' The title comes from the link three places earlier; if that gives an
                        ' empty string, the grandparent element's text is used.
                        title1 = ss.SepSering(doc.Links(i - 3).Parent.OuterHtml.ToString, ".html"">", "</A>")
                        If title1 = "" Then
                            title1 = doc.Links(i).Parent.Parent.OuterText.ToString

                        End If

                        ' All five arrays grow together, so index cnt refers to the same entry in
                        ' each one.
                        ReDim Preserve rd.title(cnt)
                        ReDim Preserve rd.urlDete(cnt)
                        ReDim Preserve rd.urlUrl(cnt)
                        ReDim Preserve rd.urlUrl2(cnt)
                        ReDim Preserve rd.urlType(cnt)
                        rd.title(cnt) = title1
                        rd.urlDete(cnt) = ""
                        rd.urlUrl(cnt) = url1
                        rd.urlUrl2(cnt) = url1
                        rd.urlType(cnt) = "asx"


                        cnt = cnt + 1

                    End If
                End If
            Next


            Return rd

        End Get
    End Property


End Class
