' Hosts the flexDes control. Load gives it the session's user, position and employee IDs and the
' connection string, and View passes an ID and two parameter strings to it before showing the
' form.
Imports FormExecuter.Classes
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports ComputeExpression
Imports BelrovioReportX
Imports System.Data.SqlClient
Imports System.Windows.Forms.Form

Namespace Forms
Public Class frmFlex
    ''' <summary>
    ''' Copied to the control in Load, so it must be set before the form is first shown.
    ''' </summary>
    Public OLEConnectionString As String
    Private Sub frmFlex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        flexDes.UserID = UserSession.ID
        flexDes.PositionID = UserSession.PositionID
        flexDes.EmployeeID = UserSession.EmployeeID
        flexDes.OleConnectionString = OLEConnectionString
    End Sub
    Public Sub View(ByVal ID As Integer, ByRef PassiveParamStr As String, ByRef PassiveInvokerValueString As String)
        flexDes.View(ID, PassiveParamStr, PassiveInvokerValueString)
        Me.Show()
    End Sub
End Class
End Namespace
