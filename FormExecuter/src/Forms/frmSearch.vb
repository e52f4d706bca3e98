' Shows a report control as a search screen. Load gives the control the session IDs and connection
' string, centers the form, and views ReportID when one is set. When the report raises InvokeView,
' its form type, unique where clause and invoked value are packed into SearchArgs and sent to
' listeners through Change, and then the form hides.
Imports FormExecuter.Classes
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports ComputeExpression.Classes
Imports BelrovioReportX
Namespace Forms

''' <summary>
''' Carries one InvokeView result from the report to the handlers of Change.
''' </summary>
Public Class SearchArgs
    Inherits EventArgs
    Public eFormTypeID As Integer
    Public eIDWhereClause As String
    Public eInvokedValueStr As String
End Class

Public Class frmSearch
    ''' <summary>
    ''' -1 means Load views no report.
    ''' </summary>
    Public ReportID As Integer = -1
	Public OLEConnectionString As String = ""
	Public FormTypeID As Integer = -1
	Public IDWhereClause As String = ""
    Public InvokedValueStr As String = ""
    Public Delegate Sub ShowDblClickedForm(ByVal sender As Object, ByVal sa As SearchArgs)
    Public Event Change As ShowDblClickedForm
    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load resets these fields, and nothing else here assigns them; results reach callers only
        ' through SearchArgs.
        Me.FormTypeID = -1
        Me.IDWhereClause = ""
        Me.InvokedValueStr = ""
        comReport.UserID = UserSession.ID
        comReport.EmployeeID = UserSession.EmployeeID
        comReport.PositionID = UserSession.PositionID
        comReport.OleConnectionString = OLEConnectionString
        ' Integer division centers the form: a working area 1040 high and a form 400 high give Top
        ' = 320.
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) \ 2
        Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) \ 2
        If Not (Me.ReportID = -1) Then
            ' Any failure while viewing the report is ignored, so the form still loads.
            Try
                comReport.View(Me.ReportID)
            Catch
            End Try
        End If
    End Sub
    Private Sub frmSearch_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
	End Sub

    Private Sub comReport_InvokeView(ByVal sender As System.Object, ByVal e As AxBelrovioReport.__BelrovioReport1_InvokeViewEvent) Handles comReport.InvokeView
        Dim theComReport As AxBelrovioReport.AxBelrovioReport1 = CType(sender, AxBelrovioReport.AxBelrovioReport1)
        Dim arg As New SearchArgs
        arg.eFormTypeID = e.formTypeID
        arg.eIDWhereClause = e.uniqueWC
        arg.eInvokedValueStr = e.invokedValueStr
        ' RaiseEvent runs the handlers before Hide, so a handler can act on the choice while this
        ' form is still visible.
        RaiseEvent Change(Me, arg)
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Closing by the user only hides the form, so the instance and its report stay alive for the next use.
    ''' </summary>
    Private Sub frmSearch_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

	
End Class
End Namespace
