''' <summary>
''' Declares a public class with an empty body, so it defines no behavior here.
''' </summary>
Public Class LibraryStub

End Class
