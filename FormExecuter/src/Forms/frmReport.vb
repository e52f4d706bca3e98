' Runs a modal dialog for picking a file attached to a form record and hands the chosen file back
' to the caller. getReport stores the form identifiers, prepares the data environment and checks
' the rpt option, which fills the lists, and then blocks on ShowDialog. Each option button calls
' FillReports with its pair of file extensions; that refills the title list and the matching path
' list from tblBelrovioFormAttachment. OK resolves the selected row through GetMediaFromDB into a
' linked path or a temporary file, then hides the form so that getReport can read the shared
' fields.
Imports FormExecuter.Classes.Util

Namespace Forms
Public Class frmReport

    Private MySQLQuery As String
    ''' <summary>
    ''' Only cmdOK_Click sets this to True, so getReport treats Cancel or any other way of closing
    ''' as no choice.
    ''' </summary>
    Private UserChoice As Boolean
    Public OLEConnectionString As String = ""
    Public ConnectionString As String = ""
    Private LastReportID As Integer
    Private cFileName As String
    ''' <summary>
    ''' Holds the first extension passed to FillReports ("rpt", "dot" or "xls"), and getReport
    ''' returns it as outType.
    ''' </summary>
    Private [cType] As String
    Private dte As Classes.DataEnvironment

    ''' <summary>
    ''' These stay at -1 until getReport assigns them, and every query filters on them.
    ''' </summary>
    Private this_FormTypeID As Integer = -1
    Private this_FormID As Integer = -1
    Public Function getReport(ByVal inFormTypeID As Integer, ByVal inFormID As Integer, ByRef outReportFileName As String, ByRef outSQL As String, _
                        ByRef outDoPreview As Boolean, ByRef outType As String) As Boolean
        Me.this_FormID = inFormID
        Me.this_FormTypeID = inFormTypeID
        outSQL = ""
        outDoPreview = False
        outType = ""
        outReportFileName = ""

        ' Load only fires during ShowDialog, so dte is created here first; checking the option
        ' below fires FillReports, which reads from dte.
        Me.frmReport_Load(Nothing, EventArgs.Empty)
        Me.optCrystalReports.Checked = True
        UserChoice = False
        Me.ShowDialog()
        ' cmdOK and cmdCancel only Hide the form, which ends ShowDialog; Close then finishes it
        ' after the fields are read.
        If UserChoice Then
            outSQL = MySQLQuery
            outReportFileName = Me.cFileName
            outType = Me.[cType]
            Close()
            Return True
        Else
            Close()
            Return False
        End If
    End Function
    Private Function FillReports(ByVal inFormTypeID As Integer, _
                                 ByVal inFormID As Integer, _
                                 ByVal MediaType1 As String, _
                                 ByVal MediaType2 As String) As Boolean

        Dim s As String = ""
        Me.[cType] = MediaType1
        Me.cmbPath.Items.Clear()
        Me.cmbReport.Items.Clear()
        Me.cmbPath.DisplayMember = "Caption"
        Me.cmbReport.DisplayMember = "Caption"
        ' Both lists get the same RowNumber value for each row, which lets
        ' cmbReport_SelectedIndexChanged pair a title with its path.
        Using rs As Classes.ADORecordSet = dte.rssqlCommon1
            With rs

                ' LIKE is given the extensions without wildcards, so only attachments whose
                ' FileExtension matches one of the two values are listed.
                .Source = "Select * from tblBelrovioFormAttachment where FormTypeID=" & inFormTypeID & " and (FileExtension like '" & MediaType1 & "' Or FileExtension like '" & MediaType2 & "') and FormID=" & inFormID
                .Open()
                If .RecordCount > 0 Then
                    While Not .EOF
                        Dim it As ComboBoxItem
                        it = New ComboBoxItem
                        it.Caption = .Fields("Title").ToString
                        it.Value = DBVal(.Fields("RowNumber").ToString)
                        Me.cmbReport.Items.Add(it)

                        it = New ComboBoxItem
                        ' The caption joins s, a backslash unless s already ends with one, and the
                        ' stored FilePath.
                        it.Caption = s & _
                                     Classes.Util.IIf(Classes.Util.Right(s, 1) = "\", "", "\") & _
                                     .Fields("FilePath").ToString()
                        it.Value = DBVal(.Fields("RowNumber").ToString)


                        Me.cmbPath.Items.Add(it)
                        .MoveNext()
                    End While
                End If
                .Close()

            End With
        End Using

        ' Items.Clear resets the selection, so after each refill the first entry is selected. That
        ' selection fires cmbReport_SelectedIndexChanged, and OK stays disabled when nothing
        ' matched.
        If Me.cmbReport.Items.Count > 0 Then
            If cmbReport.SelectedIndex = -1 Then
                Me.cmbReport.SelectedIndex = 0
            End If
            Me.cmdOK.Enabled = True
        Else
            Me.cmdOK.Enabled = False
        End If

        ' Returns True in every case; an empty result shows up only as a disabled OK button.
        FillReports = True

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserChoice = False
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Returns an empty string when no row matches. For a linked row (IsExternal true, with null
    ''' read as 0) it returns the stored FilePath without reading FileData.
    ''' </summary>
    Private Function GetMediaFromDB(ByVal inFormTypeID As Integer, ByVal inFormID As Integer,
    ByVal Seq As Integer) As String
        Dim FileName As String
        FileName = ""
        ' The buffer is sized below to the full length of FileData.
        Dim outputBytes() As Byte
        Dim cn As System.Data.SqlClient.SqlConnection = Nothing
        cn = New System.Data.SqlClient.SqlConnection(Classes.UserSession.ConnectionString)
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        cmd.Connection = cn
        With cmd
            .CommandText = "Select top 1 FileData, FilePath, IsNull(IsExternal, 0) as isLinked, FileName," & _
                            "RowNumber from tblBelrovioFormAttachment Where FormTypeID = @FormTypeID" & _
                            " and FormID = @FormID and RowNumber = @RowNumber"
            ' Seq is the RowNumber taken from the selected list item, so together with the two IDs
            ' it picks one attachment.
            .Parameters.AddWithValue("@FormTypeID", inFormTypeID)
            .Parameters.AddWithValue("@FormID", inFormID)
            .Parameters.AddWithValue("@RowNumber", Seq)
        End With

        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            cn.Open()

            dr = cmd.ExecuteReader()
            dr.Read()
            If dr.HasRows Then
                Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)
                Dim ds As DataSet = New DataSet()
                If dr.GetBoolean(2) Then
                    FileName = dr.GetString(1)
                Else
                    ' GetBytes with a Nothing buffer returns the column's total length; for a
                    ' 2048-byte file this allocates indexes 0 to 2047, and the next call copies
                    ' all of them.
                    outputBytes = New Byte(CInt(dr.GetBytes(0, 0, Nothing, 0, 0)) - 1) {}
                    Dim bytesRead As Long = dr.GetBytes(0, 0, outputBytes, 0, outputBytes.Length)
                    Dim finfo As System.IO.FileInfo
                    ' GetTempFileName creates an empty file with a unique name, and
                    ' FileMode.Create overwrites it with the stored bytes.
                    finfo = New System.IO.FileInfo(System.IO.Path.GetTempFileName)
                    FileName = System.IO.Path.GetDirectoryName(finfo.FullName) & _
                               "\" & _
                               System.IO.Path.GetFileName(finfo.FullName)
                    Using mstream As New System.IO.FileStream(FileName, IO.FileMode.Create)
                        mstream.Write(outputBytes, 0, CInt(bytesRead))
                    End Using
                End If
            End If
        Finally
            ' The reader and connection are closed even when a read or write throws; the exception
            ' still reaches cmdOK_Click.
            If dr IsNot Nothing Then dr.Close()
            cn.Close()
        End Try
        Return FileName
    End Function
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Nothing selected means no row to fetch, so a message is shown and the dialog stays open.
        If Me.cmbReport.SelectedIndex = -1 Then
            FarsiMessageBox("خطا", "لطفاً الگويي را انتخاب نماييد!")
            Return
        End If
        ' A failure inside GetMediaFromDB leaves UserChoice False and the form visible.
        Me.cFileName = GetMediaFromDB(this_FormTypeID, this_FormID, CType(Me.cmbReport.Items(cmbReport.SelectedIndex), ComboBoxItem).Value)
        UserChoice = True
        Me.Hide()
    End Sub


    Private Sub optWord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWord.CheckedChanged
        If optWord.Checked Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Word templates and documents are listed together, and cType becomes "dot".
            FillReports(Me.this_FormTypeID, this_FormID, "dot", "doc")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub optCrystalReports_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCrystalReports.CheckedChanged
        If Me.optCrystalReports.Checked Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The same extension is passed twice because only one file type is wanted.
            FillReports(Me.this_FormTypeID, this_FormID, "rpt", "rpt")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub cmbReport_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbReport.SelectedIndexChanged
        If Me.cmbReport.SelectedIndex <> -1 Then
            ' Selects the path entry carrying the same RowNumber, so the path list always mirrors
            ' the chosen title.
            SetComboByItemData(cmbPath, CType(Me.cmbReport.Items(cmbReport.SelectedIndex), ComboBoxItem).Value)
        Else
            Me.cmbPath.SelectedIndex = -1
        End If
    End Sub

    Private Sub cmdPath_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPath.SelectedIndexChanged
        Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Runs once directly from getReport and again when ShowDialog raises Load, so dte is recreated
    ''' from the session connection string.
    ''' </summary>
    Private Sub frmReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        dte = New Classes.DataEnvironment(Classes.UserSession.ConnectionString)
    End Sub

    ''' <summary>
    ''' Passes the session connection strings, the user and the current form identifiers to the
    ''' external medium object and runs it; the lists are not refilled here afterwards.
    ''' </summary>
    Private Sub cmdMedia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMedia.Click
        Dim m As BriveViaLx.BelrovioMediumClass
        m = New BriveViaLx.BelrovioMediumClassClass
        m.OLEConnectionString = Classes.UserSession.OLEConnectionString
        m.MediumOLEConnectionString = Classes.UserSession.OLEConnectionString
        m.UserID = Classes.UserSession.ID
        m.FormID = Me.this_FormID
        m.FormTypeID = Me.this_FormTypeID
        m.Run()
        m = Nothing
    End Sub

    Private Sub optExcels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExcels.CheckedChanged
        If Me.optExcels.Checked Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Excel workbooks and templates are listed together, and cType becomes "xls".
            FillReports(Me.this_FormTypeID, this_FormID, "xls", "xlt")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub frmReport_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Drops the data environment reference; getReport's next call recreates it before any
        ' query.
        dte = Nothing
    End Sub

    Private Class ItemType
        Public Name As String
        Public Data As Integer
    End Class
End Class
End Namespace
