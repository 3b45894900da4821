''' <summary>
''' One link found by the link checks: its name, address and play type.
''' </summary>
Public Class nameAndUrl
    Public myName As String
    Public myUrl As String
    Public myType As String
End Class
