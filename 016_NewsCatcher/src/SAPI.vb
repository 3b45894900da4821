''' <summary>
''' Speech settings.
''' </summary>
Module SAPI
    ''' <summary>"on" or "off", kept in the ini as Voice=.</summary>
    Public SAPIVoice As String = "on"
End Module
