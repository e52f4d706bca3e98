' Stand-in for BriveViaLx's sign-in class, which asks the sign-in service for the user's
' permission and session. There is no sign-in service here: AskPermission grants nothing, so
' HasPermission stays False and no session values are filled in.
Public Class BelrovioLoginClass

    Public ReadOnly Property HasPermission As Boolean = False
    Public ReadOnly Property OLEConnectionString As String = ""
    Public ReadOnly Property UserID As Integer
    Public ReadOnly Property EmployeeID As Integer
    Public ReadOnly Property PositionID As Integer

    Public Sub AskPermission()
    End Sub
End Class
