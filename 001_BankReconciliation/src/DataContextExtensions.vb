''' <summary>
''' Declares an empty class that has no members, fields or behavior.
''' </summary>
Public Class DataContextExtensions
End Class
