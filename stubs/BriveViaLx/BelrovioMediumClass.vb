' Stand-in for BriveViaLx's attachment (medium) class, whose Run opens the attachment window of a
' form record. It keeps the record, connections and permissions it is given; it has no window, so
' Run shows nothing.
Imports System.Runtime.InteropServices

<CoClass(GetType(BelrovioMediumClassClass))>
Public Interface BelrovioMediumClass
    Property OLEConnectionString As String
    Property MediumOLEConnectionString As String
    Property UserID As Integer
    Property FormID As Integer
    Property FormTypeID As Integer
    Property NewPermission As Boolean
    Property EditPermission As Boolean
    Property DeletePermission As Boolean
    Sub Run()
End Interface

Public Class BelrovioMediumClassClass
    Implements BelrovioMediumClass

    Public Property OLEConnectionString As String = "" Implements BelrovioMediumClass.OLEConnectionString
    Public Property MediumOLEConnectionString As String = "" Implements BelrovioMediumClass.MediumOLEConnectionString
    Public Property UserID As Integer Implements BelrovioMediumClass.UserID
    Public Property FormID As Integer Implements BelrovioMediumClass.FormID
    Public Property FormTypeID As Integer Implements BelrovioMediumClass.FormTypeID
    Public Property NewPermission As Boolean Implements BelrovioMediumClass.NewPermission
    Public Property EditPermission As Boolean Implements BelrovioMediumClass.EditPermission
    Public Property DeletePermission As Boolean Implements BelrovioMediumClass.DeletePermission

    Public Sub Run() Implements BelrovioMediumClass.Run
    End Sub
End Class
