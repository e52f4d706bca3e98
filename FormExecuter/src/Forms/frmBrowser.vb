' Lets the user choose one record in a picker and hands its ID to the caller through the public ID
' field. The form hides instead of closing, so the caller can still read ID afterwards, and -1
' there means nothing was chosen.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports ComputeExpression
Imports BelrovioReportX
Imports System.Data
Imports System.Data.SqlClient
Namespace Forms
Public Class frmBrowser
    Public ID As Integer
    Public FormTypeID As Integer
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ID = comPicker.ID
        Me.Hide()
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ID = -1
        Me.Hide()
    End Sub
    ''' <summary>
    ''' OK stays enabled only while the picker holds a value, and focus moves to it so one key press
    ''' confirms.
    ''' </summary>
    Private Sub comPicker_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPicker.Change
        If Not comPicker.IsNull Then
            ID = Me.comPicker.ID
            cmdOK.Enabled = True
            cmdOK.Select()
        Else
            cmdOK.Enabled = False
        End If
    End Sub
    Private Sub frmBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ID = -1
        ' KeyPreview lets the form see Escape before the focused control does.
        Me.KeyPreview = True
        Me.comPicker.SetNull()
    End Sub
    Private Sub frmBrowser_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            ID = -1
            Me.Hide()
        End If
    End Sub
End Class
End Namespace
