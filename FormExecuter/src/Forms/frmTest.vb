' Starts a Windows Forms test window. Its button handler turns a hard-coded OLE DB connection
' string into a SqlClient one and opens a frmRun with both strings. It then sets fixed session IDs
' and calls NonformClearShow with 103. The values are cut out of the OLE DB string by fixed key
' names, so the keys must appear in the order the Substring calls assume.
Imports AxBriveVia
Imports System.Data.SqlClient

Namespace Forms
Public Class frmTest

    ''' <summary>
    ''' Windows Forms and hosted ActiveX controls need a single-threaded apartment. Application.Run
    ''' blocks until the frmTest window closes.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New frmTest)
    End Sub

    Private Sub button1_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim tmpConnStr As String = "Provider=SQLOLEDB.1;Password=<password>;Persist Security Info=True" & _
            ";User ID=com;Initial Catalog=ERP;Data Source=.;Use Procedure for Prepare=1;Auto Tran" & _
            "slate=False;Packet Size=4096;Workstation ID=workstation01.example"

        ' Each value runs from just after its "Key=" text up to the next expected key. "User ID="
        ' is 8 characters, so the slice starts right after the equals sign and stops at ";Initial
        ' Catalog".
        Dim myADOUserID As String = tmpConnStr.Substring(tmpConnStr.IndexOf("User ID") + 8, (tmpConnStr.IndexOf(";Initial Catalog") - tmpConnStr.IndexOf("User ID") - 8))
        Dim myADOPassword As String = tmpConnStr.Substring(tmpConnStr.IndexOf("Password") + 9, (tmpConnStr.IndexOf(";Persist Security Info") - tmpConnStr.IndexOf("Password") - 9))
        ' For example, "Initial Catalog=" is 16 characters, so the slice starts after it and ends
        ' at ";Data Source", giving ERP. If a key is missing or out of order, the start or length
        ' goes negative and Substring throws an ArgumentOutOfRangeException.
        Dim myADOdbName As String = tmpConnStr.Substring(tmpConnStr.IndexOf("Initial Catalog") + 16, (tmpConnStr.IndexOf(";Data Source") - tmpConnStr.IndexOf("Initial Catalog") - 16))
        Dim myADOServer As String = tmpConnStr.Substring(tmpConnStr.IndexOf("Data Source") + 12, (tmpConnStr.IndexOf(";Use Procedure") - tmpConnStr.IndexOf("Data Source") - 12))

        ' Rebuilt without Provider and the other OLE DB-only keys, which SqlClient does not
        ' accept. Here & and + both concatenate strings.
        Dim connectionString = "User ID=" & myADOUserID _
           & ";Password=" + myADOPassword _
           & ";Initial Catalog=" + myADOdbName _
           & ";Data Source=" + myADOServer _
           & ";Packet Size=4096;"

        Dim p As New frmRun
        p.Visible = True

        ' Both forms are handed over: the rebuilt SqlClient string and the original OLE DB string.
        p.ConnectionString = connectionString
        p.OLEConnectionString = tmpConnStr

        ' The session values are assigned before NonformClearShow runs, so any code reading them
        ' during that call sees 4, 13 and 1.
        Classes.UserSession.EmployeeID = 4 'UserSession.EmployeeID
        Classes.UserSession.PositionID = 13 'UserSession.PositionID


        Classes.UserSession.ID = 1 'UserSession.UserID
        p.NonformClearShow(103, "")

    End Sub

#Region "   TextBoxes Private Function"
    Private Sub textBoxX1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    End Sub

    Private Sub textBoxX1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    End Sub

    Private Sub textBoxX1_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
#End Region

    Private Sub frmTest_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub cmdReport_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim tmpConnStr As String = "Provider=SQLOLEDB.1;Password=<password>;Persist Security Info=True" & _
            ";User ID=com;Initial Catalog=ERP;Data Source=.;Use Procedure for Prepare=1;Auto Tran" & _
            "slate=False;Packet Size=4096;Workstation ID=workstation01.example"

        Dim myADOUserID As String = tmpConnStr.Substring(tmpConnStr.IndexOf("User ID") + 8, (tmpConnStr.IndexOf(";Initial Catalog") - tmpConnStr.IndexOf("User ID") - 8))
        Dim myADOPassword As String = tmpConnStr.Substring(tmpConnStr.IndexOf("Password") + 9, (tmpConnStr.IndexOf(";Persist Security Info") - tmpConnStr.IndexOf("Password") - 9))
        Dim myADOdbName As String = tmpConnStr.Substring(tmpConnStr.IndexOf("Initial Catalog") + 16, (tmpConnStr.IndexOf(";Data Source") - tmpConnStr.IndexOf("Initial Catalog") - 16))
        Dim myADOServer As String = tmpConnStr.Substring(tmpConnStr.IndexOf("Data Source") + 12, (tmpConnStr.IndexOf(";Use Procedure") - tmpConnStr.IndexOf("Data Source") - 12))

        Dim connectionString = "User ID=" & myADOUserID _
           & ";Password=" + myADOPassword _
           & ";Initial Catalog=" + myADOdbName _
           & ";Data Source=" + myADOServer _
           & ";Packet Size=4096;"

    End Sub

End Class
End Namespace
