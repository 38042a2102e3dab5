''' <summary>
''' Declares the fProgress class, which adds no members of its own here.
''' </summary>
Public Class fProgress

End Class
