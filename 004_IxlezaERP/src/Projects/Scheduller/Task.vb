Namespace Projects.Scheduller
''' <summary>
''' Declares an empty Task class that has no members or behavior.
''' </summary>
Public Class Task
End Class
End Namespace
