''' <summary>
''' Form class with no members declared in this file.
''' </summary>
Friend Class Form6

End Class
