' Module-level error number and description visible across the program; Clear changes neither.
Namespace Classes
Public Module Err
    Public Number As Integer = 0
    Public Description As String = ""
    Public Sub Clear()
    End Sub

End Module
End Namespace
