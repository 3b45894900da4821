''' <summary>
''' Contract for a plugin: it exposes a name and its collected returnData.
''' </summary>
Public Interface IPlugin


    ReadOnly Property Name() As String

    ReadOnly Property GetData() As returnData

End Interface
