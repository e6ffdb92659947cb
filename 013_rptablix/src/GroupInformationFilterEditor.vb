''' <summary>
''' Declares an empty class with no members and no base type.
''' </summary>
Public Class GroupInformationFilterEditor
End Class
