''' <summary>
''' Holds a name and URL, both defaulting to empty strings, plus string arrays left as Nothing until
''' assigned.
''' </summary>
Public Class returnData
    ''スレッドタイトル
    Public name As String = ""
    ''スレッドURL
    Public url As String = ""

    ''スレッドレス
    Public title As String()

    ''レストロゲ
    Public urlDete As String()

    ''お絵かき身UL
    Public urlUrl As String()

    Public urlUrl2 As String()
    Public urlType As String()

End Class
