' Shared error number and description fields; Clear leaves both fields untouched.
Namespace Classes

Public Module [Error]
    Public Number As Integer = 0
    Public Description As String = ""
    Public Sub Clear()
    End Sub

End Module

End Namespace
