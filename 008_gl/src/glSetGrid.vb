''' <summary>SetGrid.SetGrid under the name the filesave form uses inside namespace gl.</summary>
Public Class SetGrid : Inherits Global.SetGrid.SetGrid : End Class
