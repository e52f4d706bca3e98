' Form that lists one user's saved descriptions from tblBelrovioCommonNotes and lets them add,
' rename, delete or pick one by double-click. On load it builds a DataEnvironment from
' OLEConnectionString, and every query then goes through that environment's single
' rssqlBelrovioFormSecurePositions recordset. StatusSave holds the mode: cmdNew and cmdEdit set
' it, and cmdOK reads it to choose insert or update and then resets it. After each write the grid
' is refilled by a select ordered by Description, and a double-clicked row's text goes into
' SelDesc for the caller.
Namespace Forms

Public Partial Class frmPredefinedDescriptions
    ''' <summary>
    ''' Created in the Load handler, so OLEConnectionString must be set before the form loads. Its
    ''' one recordset is reused for selects, inserts, updates and deletes, so each use closes it
    ''' first if it is still open.
    ''' </summary>
    Private dte As Classes.DataEnvironment
    Public OLEConnectionString As String
    ''' <summary>
    ''' 0 means browsing, 1 adding, 2 editing; cmdOK returns it to 0 after writing.
    ''' </summary>
    Private StatusSave As Integer
    ''' <summary>
    ''' Included in every query, so the user only sees and changes rows with this UserID.
    ''' </summary>
    Public UserID As Integer
    ''' <summary>
    ''' The text of the row being edited, captured before the user changes it, so the update can
    ''' find that row.
    ''' </summary>
    Dim OldMessage As String
    ''' <summary>
    ''' Stays unset unless a row is double-clicked before the form closes.
    ''' </summary>
    Public SelDesc As String
    Public FormTypeID As Integer
    Public Sub New()
        ' Requerido para admitir el Diseñador de Windows Forms
        InitializeComponent()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim rs As Classes.ADORecordSet
        ' Blank input shows an error and keeps the form in add or edit mode.
        If Not Classes.Util.Trim(txtDescription.Text) <> "" Then
            System.Windows.Forms.MessageBox.Show("شرح نمی تواند خالی باشد.", "خطا", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If
        ' The insert runs only when this user has no row with the same text. A duplicate is
        ' skipped without any message.
        If StatusSave = 1 Then
            rs = dte.rssqlBelrovioFormSecurePositions
            Try
                If rs.State = Classes.ADORecordSetStates.adStateOpen Then
                    rs.Close()
                End If
                rs.Source = "select * from tblBelrovioCommonNotes where UserID= " & UserID & " and Description='" & SqlText(Classes.Util.Trim(txtDescription.Text)) & "'  "
                rs.Open()
                ' Zero matching rows means the text is not yet in use.
                If rs.RecordCount = 0 Then
                    rs.Close()
                    rs.Source = "insert into tblBelrovioCommonNotes(UserID,Description)values(" & UserID & ",'" & SqlText(Classes.Util.Trim(txtDescription.Text)) & "')"
                    ' Opening with a non-select source runs the statement.
                    rs.Open()
                Else
                    rs.Close()
                End If
            Finally
                If Not rs Is Nothing Then
                    rs.Dispose()
                End If

            End Try

        ElseIf StatusSave = 2 Then

            ' A rename is refused without a message when the new text already exists for this
            ' user. For example, renaming "A" to "B" while "B" exists leaves "A" unchanged, and so
            ' does saving an unchanged text.
            rs = dte.rssqlBelrovioFormSecurePositions
            Try
                If rs.State = Classes.ADORecordSetStates.adStateOpen Then
                    rs.Close()
                End If
                rs.Source = "select * from tblBelrovioCommonNotes where UserID= " & UserID & " and Description='" & SqlText(Classes.Util.Trim(txtDescription.Text)) & "'  "
                rs.Open()
                If rs.RecordCount = 0 Then
                    rs.Close()
                    ' The update changes every row of this user whose text equals OldMessage.
                    rs.Source = "update  tblBelrovioCommonNotes Set Description='" & SqlText(Classes.Util.Trim(txtDescription.Text)) & "' where  UserID= " & UserID & " and Description='" & SqlText(OldMessage) & "'   "
                    rs.Open()
                Else
                    rs.Close()
                End If
            Finally
                If Not rs Is Nothing Then
                    rs.Dispose()
                End If

            End Try

        End If

        ' The form returns to browse mode whether or not a write took place.
        cmdNew.Enabled = True
        cmdEdit.Enabled = True
        cmdDelete.Enabled = True
        cmdOK.Enabled = False
        flexDes.Enabled = True
        txtDescription.Visible = False
        labelX1.Visible = False
        txtDescription.Text = ""
        ' The grid is bound to the dataset, and the recordset is closed once the data is taken.
        ' The first column is hidden, and the second is shown as the description.
        dte.rssqlBelrovioFormSecurePositions.Open("Select *  from tblBelrovioCommonNotes where UserID=" & UserID & " order by Description")
        flexDes.DataSource = dte.rssqlBelrovioFormSecurePositions.getDataSet
        dte.rssqlBelrovioFormSecurePositions.Close()
        flexDes.Columns(1).HeaderText = "شرحهاي ثابت"
        flexDes.Columns(1).Width = 300
        flexDes.Columns(0).Visible = False
        StatusSave = 0
    End Sub

    Private Sub cmdNew_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        StatusSave = 1
        cmdNew.Enabled = False
        cmdEdit.Enabled = False
        cmdDelete.Enabled = False
        cmdOK.Enabled = True
        flexDes.Enabled = False
        txtDescription.Visible = True
        labelX1.Visible = True

    End Sub

    Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Both checks keep the code below from reading a row that is missing or has no text.
        If flexDes.SelectedRows.Count <= 0 Then Exit Sub
        If flexDes.SelectedRows(0).Cells(1).Value Is Nothing Then Exit Sub
        StatusSave = 2
        cmdNew.Enabled = False
        cmdEdit.Enabled = False
        cmdDelete.Enabled = False
        cmdOK.Enabled = True
        flexDes.Enabled = False
        ' OldMessage is copied here, before any typing, so the update's where clause uses the
        ' stored text.
        txtDescription.Text = flexDes.SelectedRows(0).Cells(1).Value.ToString
        OldMessage = txtDescription.Text
        txtDescription.Visible = True
        labelX1.Visible = True

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim rs As Classes.ADORecordSet
        ' Deletion is allowed only while browsing and with a row selected.
        If flexDes.SelectedRows.Count <= 0 OrElse StatusSave <> 0 Then Exit Sub
        If flexDes.SelectedRows(0).Cells(1).Value Is Nothing Then Exit Sub

        rs = dte.rssqlBelrovioFormSecurePositions
        Try
            If rs.State = Classes.ADORecordSetStates.adStateOpen Then
                rs.Close()
            End If
            ' Every row of this user with matching text is deleted, so duplicate texts are removed
            ' together.
            rs.Source = "delete from tblBelrovioCommonNotes where UserID= " & UserID & " and Description='" & SqlText(flexDes.SelectedRows(0).Cells(1).Value.ToString) & "'  "
            rs.Open()
        Finally
            If Not rs Is Nothing Then
                rs.Dispose()
            End If

        End Try
        ' Same refill as after a save, so the grid reflects the deletion.
        dte.rssqlBelrovioFormSecurePositions.Open("Select * from tblBelrovioCommonNotes where UserID=" & UserID & " order by Description")
        flexDes.DataSource = dte.rssqlBelrovioFormSecurePositions.getDataSet
        dte.rssqlBelrovioFormSecurePositions.Close()
        flexDes.Columns(1).HeaderText = "شرحهاي ثابت"
        flexDes.Columns(1).Width = 300
        flexDes.Columns(0).Visible = False
    End Sub

    Private Sub frmPredefinedDescriptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dte = New Classes.DataEnvironment(OLEConnectionString)
        StatusSave = 0
        txtDescription.Visible = False
        labelX1.Visible = False
        txtDescription.Text = ""
        cmdNew.Enabled = True
        cmdEdit.Enabled = True
        cmdOK.Enabled = False
        ' Clears any existing grid columns and rows before the new dataset is bound.
        flexDes.Columns.Clear()
        flexDes.Rows.Clear()
        dte.rssqlBelrovioFormSecurePositions.Open("Select *  from tblBelrovioCommonNotes where UserID=" & UserID & " order by Description")
        flexDes.DataSource = dte.rssqlBelrovioFormSecurePositions.getDataSet
        dte.rssqlBelrovioFormSecurePositions.Close()
        flexDes.Columns(1).HeaderText = "شرحهاي ثابت"
        flexDes.Columns(1).Width = 300
        flexDes.Columns(0).Visible = False
    End Sub

    ''' <summary>
    ''' Picks the row's text for the caller and closes the form.
    ''' </summary>
    Private Sub flexDes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If flexDes.SelectedRows.Count <= 0 Then Exit Sub
        If flexDes.SelectedRows(0).Cells(1).Value Is Nothing Then Exit Sub
        SelDesc = flexDes.SelectedRows(0).Cells(1).Value.ToString
        Me.Close()
    End Sub

    ' Doubles single quotes so the text is safe inside a SQL string literal.
    Private Shared Function SqlText(ByVal value As String) As String
        ' For example, O'Neil becomes O''Neil.
        Return Replace(value, "'", "''")
    End Function

End Class

End Namespace
