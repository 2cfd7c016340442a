''' <summary>
''' Declares an empty module that contains no members at all.
''' </summary>
Module Module5

End Module
