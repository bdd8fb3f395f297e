''' <summary>
''' Declares a public class; this body adds no fields, methods or other members.
''' </summary>
Public Class Frm图片

End Class
