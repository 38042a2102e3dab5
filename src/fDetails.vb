''' <summary>
''' Declares the fDetails class, which adds no members of its own here.
''' </summary>
Public Class fDetails

End Class
