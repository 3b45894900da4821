Imports CatchPlugin

''' <summary>
''' Values shared by the forms and modules.
''' </summary>
Module sheardVars
    Public OSvista As Boolean = False
    ''' <summary>The program's folder; newschacher.ini and plugins\ are found there.</summary>
    Public myCurrentDirectory As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    Public chekTime As Date
    ''' <summary>Compared as text with the ini's version: below "080" the upgrade runs.</summary>
    Public version As String = "080"
    Public oldversion As String
    ''' <summary>The highest channel slot: slots 0 to 11.</summary>
    Public chSum As Integer = 11
    ''' <summary>Channel names of the slots, as read from the ini.</summary>
    Public old_CH() As String
    ''' <summary>Per slot, its channel's index in nchs.</summary>
    Public select_Ch() As Integer
    ''' <summary>The channels: the plugins first, then the nch files, then slot names with neither.</summary>
    Public nchs() As nchData
    Public plugincount As Integer
    Public RSS_list() As String
    ''' <summary>My channel: the saved links.</summary>
    Public saveFlv As returnData
    Public TopWindows As Boolean = False

    Public NowData As returnData
    ''' <summary>The list shown in the TV window.</summary>
    Public NowDataFlv As returnData
    Public NowcH As Integer
    Public cHname As String
    Public cHURL As String
    Public msgFormActive As Boolean
    ''' <summary>Extensions, without the dot, the browser opens; then QuickTime's; then the flv and divx players'.</summary>
    Public WMkaku() As String = {"asx", "wvx", "wax", "asf", "wmv", "wma", "mp3", "wav", "mpg", "mpeg", "avi"}
    Public QTkaku() As String = {"mov", "qt", "mp4", "m4v", "m4a", "3gp"}
    Public ExtraKaku() As String = {"flv", "divx"}
    Public windowLarge As Boolean = False
    Public normalVideosize As New Size(320, 240)
    Public midVideosize As New Size(480, 360)
    ''' <summary>1 or 2 while the TV window is shown.</summary>
    Public mainWIndMode As Integer = 1

    ''' <summary>A channel: a plugin, or an nch file's page address.</summary>
    Public Class nchData
        Public Fname As String
        Public plugin As IPlugin
        Public url As String
    End Class
End Module
