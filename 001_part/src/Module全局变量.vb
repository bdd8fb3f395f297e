''' <summary>
''' The main program's own process-wide values; the connection and the paths are gl.Module1's.
''' </summary>
Public Module Module全局变量
    ''' <summary>Set by the login dialog: the trees and the status bar are rebuilt after it.</summary>
    Public G_ShuaXinXX As Boolean
    ''' <summary>True once a login succeeded; closing the login dialog before that ends the program.</summary>
    Public G_YiDengLu As Boolean
    ''' <summary>The start-up picture window, closed by the login dialog when one is shown.</summary>
    Public G_frmqidong启动显示 As Form
    ''' <summary>When set, the main panel refuses to close.</summary>
    Public b_Close As Boolean
    ''' <summary>The one 我的报表 window the main panel and the query screen share.</summary>
    Public bxfrm我的报表 As baobiao.frm我的报表
End Module
