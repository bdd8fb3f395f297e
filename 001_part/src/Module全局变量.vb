''' <summary>
''' The main program's own process-wide values; the connection, the paths and the login flags are
''' gl.Module1's.
''' </summary>
Public Module Module全局变量
    ''' <summary>When set, the main panel refuses to close.</summary>
    Public b_Close As Boolean
    ''' <summary>The one 我的报表 window the main panel and the query screen share.</summary>
    Public bxfrm我的报表 As baobiao.frm我的报表
End Module
